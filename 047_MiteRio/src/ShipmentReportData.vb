' Gathers the data for a per-item report on single-unit goods: a day-by-day calendar for the
' chosen period, the item and unit master, optional collected sales amounts, and order lines still
' pending plus shipped or returned ones. GetData is the module's only public function and runs the
' private loaders in a fixed order. Each loader fills a named table of the shared ReportDataSet
' from SQL built on the conditions in m_Joken and the company code gstrKaiCd. Callers read results
' through HinTable, m_dtUriKin, m_dtUri and m_kikanList, because the data set itself is disposed
' before GetData returns. Each loader returns 0 on success, or -255 with a message in PO_ErrMsg,
' and GetData stops at the first failure.
Imports System.Text

Module ShipmentReportData

    'レイアウトデータセット
    Public Const HinTableName As String = "Hin"
    Public Const OrderTableName As String = "JyuZan"
    ''' <summary>
    ''' Name of the copy made by MakeUriUnitTable; it must differ from OrderTableName because a
    ''' DataSet will not hold two tables with the same name.
    ''' </summary>
    Public Const C_T_UNIT_URI As String = "unitUri"
    '回収額データセット
    Public Const CollectionAmountTableName As String = "KaisyuKin"

    ''' <summary>
    ''' Recreated on each GetData call and disposed and set to Nothing in its Finally block, so it
    ''' is only usable while GetData is running.
    ''' </summary>
    Public ReportDataSet As DataSet
    ''' <summary>
    ''' Item table from GetHinMaster, with one row per item and unit management number pair.
    ''' </summary>
    Public HinTable As DataTable
    ''' <summary>
    ''' Copy of the order and shipment rows, set by MakeUriUnitTable; not reassigned when GetData
    ''' returns early.
    ''' </summary>
    Public m_dtUri As DataTable
    ''' <summary>
    ''' One summed amount per item and KIKAKU; not reassigned when blnHyoji is False or no items are
    ''' found.
    ''' </summary>
    Public m_dtUriKin As DataTable

    ' 対象期間情報
    Public m_kikanList As New List(Of typKikan)

    ''' <summary>
    ''' Report conditions. An empty string filter means no filter in every loader. The period
    ''' strings are compared as text against date columns in the SQL, while the Date copies drive
    ''' MakeKikanList, so both must be set through SetKikanFr and SetKikanTo to stay in step.
    ''' </summary>
    Public Structure Joken
        Dim KikanFr As String
        Dim KikanTo As String
        Dim HinCd As String                         '出力対象ID（商品コード）
        Dim HinBnrCd1 As String                    '出力対象ID（商品バンルコード1）
        Dim HinBnrCd2 As String                    '出力対象ID（商品バンルコード2）
        Dim JigyoCd_Hin As String
        ''' <summary>
        ''' Optional inclusive bounds on the order number; a blank or all-space value adds no bound
        ''' in GetJyu and GetSyukka.
        ''' </summary>
        Dim JyuNoFr As String
        Dim JyuNoTo As String

        '作業用
        Dim dateKikanFr As Date
        Dim dateKikanTo As Date
        ''' <summary>
        ''' When True, GetData also loads the collected amounts through GetKaisyuKin.
        ''' </summary>
        Dim blnHyoji As Boolean
        ''' <summary>
        ''' When True, GetKaisyuKin counts only GYO_SYU_FL = 0 lines and adds to each one the amount
        ''' of its matching GYO_SYU_FL = 1 line.
        ''' </summary>
        Dim blnKihonKin As Boolean

        ''' <summary>
        ''' Clears every filter, then applies the business filter default and turns both flags on;
        ''' the period dates must still be set afterwards.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            HinCd = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            ' Under this setting the item business filter starts as gstrInpJigyou; otherwise it
            ' starts empty and no business filter is applied.
            If gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                JigyoCd_Hin = gstrInpJigyou
            Else
                JigyoCd_Hin = ""
            End If
            JyuNoFr = ""
            JyuNoTo = ""
            blnHyoji = True
            blnKihonKin = True

        End Sub

        ''' <summary>
        ''' Keeps the text and the Date form of the start date together; writing KikanFr directly
        ''' would leave dateKikanFr stale.
        ''' </summary>
        Public Sub SetKikanFr(PI_ymd As String)
            KikanFr = PI_ymd
            dateKikanFr = Com06_ToDate(KikanFr, False)
        End Sub

        ''' <summary>
        ''' Same pairing as SetKikanFr, for the end of the period.
        ''' </summary>
        Public Sub SetKikanTo(PI_ymd As String)
            KikanTo = PI_ymd
            dateKikanTo = Com06_ToDate(KikanTo, False)
        End Sub

    End Structure


    ''' <summary>
    ''' One calendar day of the period; ColSpan is positive only on the first day of each month
    ''' inside the period, and the other days keep -1.
    ''' </summary>
    Public Structure typKikan
        Dim Ymd As String
        Dim dateYmd As Date
        Dim WeekdayLabel As String
        Dim ColSpan As Long

        ''' <summary>
        ''' With ColSpan omitted the day carries -1, which MakeKikanList uses for every day that is
        ''' not a month start.
        ''' </summary>
        Public Sub Initialize(PI_date As Date, Optional PI_ColSpan As Long = -1)
            dateYmd = PI_date
            ' The invariant format keeps the text as Gregorian yyyyMMdd digits, whatever the
            ' user's culture is.
            Ymd = PI_date.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' Maps the day of the week to its one-kanji label.
            Select Case PI_date.DayOfWeek
                Case DayOfWeek.Monday : WeekdayLabel = "月"
                Case DayOfWeek.Tuesday : WeekdayLabel = "火"
                Case DayOfWeek.Wednesday : WeekdayLabel = "水"
                Case DayOfWeek.Thursday : WeekdayLabel = "木"
                Case DayOfWeek.Friday : WeekdayLabel = "金"
                Case DayOfWeek.Saturday : WeekdayLabel = "土"
                Case DayOfWeek.Sunday : WeekdayLabel = "日"
            End Select
            ColSpan = PI_ColSpan

        End Sub
    End Structure

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal; for example ab'c
    ''' becomes ab''c.
    ''' </summary>
    Private Function SqlText(PI_value As String) As String
        Return Replace(PI_value, "'", "''")
    End Function

    ''' <summary>
    ''' Order matters: the calendar and item master come first, and an empty item master ends the
    ''' run with success. Collected amounts, pending orders and shipments follow, and the copy of
    ''' the order rows is made last. Returns 0 on success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer

        ' Starts as failure, so each Exit Function below returns -255 with the message its loader
        ' left.
        GetData = -255
        Try
            PO_ErrMsg = ""
            ' A new data set each call, so no table from an earlier run is present.
            ReportDataSet = New DataSet()

            '期間リストの作成
            If MakeKikanList(PO_ErrMsg) < 0 Then Exit Function

            ' 商品マスタ
            If GetHinMaster(PO_ErrMsg) < 0 Then Exit Function
            ' No matching items means nothing to report, so this returns 0 without loading orders;
            ' m_dtUri and m_dtUriKin keep whatever they held before.
            If HinTable.Rows.Count = 0 Then
                ' データが存在しない場合，スキップする
                Return 0
            End If

            ' 回収額
            If (m_Joken.blnHyoji) Then
                ' Skipped when the amounts are not shown, leaving m_dtUriKin as it was.
                If GetKaisyuKin(PO_ErrMsg) < 0 Then Exit Function
            End If


            ' 受注残データ
            If GetJyu(PO_ErrMsg) < 0 Then Exit Function

            ' 出荷済データ
            If GetSyukka(PO_ErrMsg) < 0 Then Exit Function

            ' Must follow GetJyu and GetSyukka, because it copies the rows those two left under
            ' OrderTableName.
            If (MakeUriUnitTable(PO_ErrMsg) < 0) Then Exit Function


            GetData = 0

        Catch ex As Exception
            ' Frame 0 is the method that creates the StackTrace, so the message names this module
            ' and the method that failed.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' Runs on every exit, including the early Return 0 and each Exit Function, so
            ' ReportDataSet is always Nothing once GetData returns.
            If ReportDataSet IsNot Nothing Then
                ReportDataSet.Dispose()
                ReportDataSet = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Walks the period one day at a time, inclusive of both ends, and adds one typKikan per day.
    ''' If the start is after the end, the list stays empty.
    ''' </summary>
    Private Function MakeKikanList(ByRef PO_ErrMsg As String) As Integer
        MakeKikanList = -255

        Try
            PO_ErrMsg = ""

            Dim dteKikanFr As Date
            Dim intPreMonth As Integer

            ' Cleared first, so repeated GetData calls do not pile up entries.
            m_kikanList.Clear()

            dteKikanFr = m_Joken.dateKikanFr
            ' 0 never equals a month number (1 to 12), so the first day always opens a month
            ' group.
            intPreMonth = 0

            While dteKikanFr <= m_Joken.dateKikanTo
                Dim typCurKikan As New typKikan

                ' Comparing only the month number is enough, because the loop steps one day at a
                ' time and so always crosses a month boundary before a month number can repeat.
                If intPreMonth <> dteKikanFr.Month Then
                    Dim dteMonthEnd As Date

                    ' Month end is the first day of the next month minus one day; AddMonths
                    ' carries the year forward, so December works too.
                    dteMonthEnd = New DateTime(dteKikanFr.AddMonths(1).Year, dteKikanFr.AddMonths(1).Month, 1).AddDays(-1)
                    ' The span ends at month end or at the period end, whichever comes first. From
                    ' the 28th of a 31-day month to the 3rd of the next, the 28th gets 4, the 1st
                    ' gets 3 and the other days -1, giving 7 days in total.
                    If (dteMonthEnd < m_Joken.dateKikanTo) Then
                        typCurKikan.Initialize(dteKikanFr, DateDiff(DateInterval.Day, dteKikanFr, dteMonthEnd) + 1)
                    Else
                        typCurKikan.Initialize(dteKikanFr, DateDiff(DateInterval.Day, dteKikanFr, m_Joken.dateKikanTo) + 1)
                    End If
                    intPreMonth = dteKikanFr.Month
                Else
                    ' A day inside a month already opened gets ColSpan -1.
                    typCurKikan.Initialize(dteKikanFr)
                End If

                m_kikanList.Add(typCurKikan)

                dteKikanFr = dteKikanFr.AddDays(1)
            End While

            MakeKikanList = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Loads each stock-kept single-unit item in use, joined to its unit rows and current
    ''' warehouse, filtered by the item and business conditions. Units written off before the period
    ''' start are left out.
    ''' </summary>
    Private Function GetHinMaster(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder()
        GetHinMaster = -255
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" HN.HIN_CD, ")
            strSQL.AppendLine(" HN.HIN_NM, ")
            ' IsNull gives each unit column a non-null default, so readers need not test for
            ' DBNull on these.
            strSQL.AppendLine(" IsNull(TP.KANRI_NO, '') AS KANRI_NO, ")
            strSQL.AppendLine(" IsNull(TP.SYUTOKU_YMD, '') AS SYUTOKU_YMD, ")
            strSQL.AppendLine(" IsNull(TP.SYUTOKU_KIN, 0) AS SYUTOKU_KIN, ")
            ' Without a warehouse master row, the raw warehouse code appears in place of its short
            ' name.
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, TP.SOUKO_CD_NOW) AS SOUKO_RM_NOW, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_COLOR, '') AS SOUKO_COLOR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  M52_HIN AS HN ")
            ' An inner join, so items with no unit row are dropped and an item with several units
            ' yields one row per unit.
            strSQL.AppendLine(" INNER JOIN M57_TANPIN AS TP ON ")
            strSQL.AppendLine("  TP.HIN_CD = HN.HIN_CD AND TP.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = TP.SOUKO_CD_NOW AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = 1 AND ")
            strSQL.AppendLine(" HN.TANPIN_FL = 1 AND ")
            ' Each optional condition ends in AND, and the fixed company condition at the end
            ' closes the chain; any new condition must keep that shape.
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" HN.HIN_CD = '" & SqlText(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD2 = '" & SqlText(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If m_Joken.JigyoCd_Hin <> "" Then
                strSQL.AppendLine(" HN.JIGYOU_CD = '" & SqlText(m_Joken.JigyoCd_Hin) & "' AND ")
            End If
            strSQL.AppendLine(" HN.SIYO_KBN = 1 AND ")
            ' A unit with an empty write-off date, or one written off on or after the period
            ' start, stays in the report.
            strSQL.AppendLine(" (TP.JOKYAKU_YMD = '' OR '" & SqlText(m_Joken.KikanFr) & "' <= TP.JOKYAKU_YMD) AND ")
            strSQL.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY HN.HIN_CD ASC, TP.KANRI_NO ASC ")

            ' A negative result from ExecuteAdapter is treated as failure and replaced with a
            ' fixed message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ReportDataSet, HinTableName) < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Exit Function
            End If

            HinTable = ReportDataSet.Tables(HinTableName)

            GetHinMaster = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sums the pre-tax amounts of posted sales per item and unit (KIKAKU), counting documents
    ''' dated from the unit's acquisition date through today, filtered by the item conditions.
    ''' </summary>
    Private Function GetKaisyuKin(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder()
        GetKaisyuKin = -255
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UB.HIN_CD, ")
            strSQL.AppendLine(" UB.KIKAKU, ")
            ' With blnKihonKin, each GYO_SYU_FL = 0 line is summed together with its matching
            ' GYO_SYU_FL = 1 line, or 0 when none exists. Without it, lines of every kind are
            ' summed as they are.
            If (m_Joken.blnKihonKin) Then
                strSQL.AppendLine(" SUM(UB.ZEIOFF + IsNull(UB_Kihon.ZEIOFF,0)) AS ZEIOFF ")
            Else
                strSQL.AppendLine(" SUM(UB.ZEIOFF) AS ZEIOFF ")
            End If
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The matching line shares DATA_NO and MEI_SEQ and has GYO_SYU_FL = 1.
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB_Kihon ON ")
            strSQL.AppendLine("  UB_Kihon.GYO_SYU_FL = 1 AND ")
            strSQL.AppendLine("  UB_Kihon.DATA_NO = UB.DATA_NO AND UB_Kihon.MEI_SEQ = UB.MEI_SEQ AND UB_Kihon.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine("  HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M57_TANPIN AS TP ON ")
            ' KIKAKU on the sales line is matched to the unit's management number.
            strSQL.AppendLine("  TP.HIN_CD = UB.HIN_CD AND TP.KANRI_NO = UB.KIKAKU AND TP.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" UH.KEIJO_FL = 1 AND ")
            If (m_Joken.blnKihonKin) Then
                strSQL.AppendLine(" UB.GYO_SYU_FL = 0 AND ")
            End If
            ' The window runs from acquisition to today's date, not the report period, so the
            ' amounts are totals to date.
            strSQL.AppendLine(" UH.DEN_YMD >= TP.SYUTOKU_YMD AND ")
            strSQL.AppendLine(" UH.DEN_YMD <= '" & Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "' AND ")
            strSQL.AppendLine(" HN.TANPIN_FL = 1 AND ")
            If m_Joken.JigyoCd_Hin <> "" Then
                strSQL.AppendLine(" HN.JIGYOU_CD = '" & SqlText(m_Joken.JigyoCd_Hin) & "' AND ")
            End If
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" HN.HIN_CD = '" & SqlText(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD2 = '" & SqlText(m_Joken.HinBnrCd2) & "' AND ")
            End If
            strSQL.AppendLine(" HN.SIYO_KBN = 1 AND ")
            strSQL.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UB.HIN_CD, UB.KIKAKU ")
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" UB.HIN_CD, UB.KIKAKU ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, ReportDataSet, CollectionAmountTableName) < 0 Then
                PO_ErrMsg = "商品の回収額の読み込みに失敗しました"
                Exit Function
            End If

            m_dtUriKin = ReportDataSet.Tables(CollectionAmountTableName)

            GetKaisyuKin = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Loads order lines not yet shipped (SYUKKA_FL &lt;&gt; 1) whose delivery-to-return span
    ''' touches the period, and labels each row as order backlog.
    ''' </summary>
    Private Function GetJyu(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder()
        GetJyu = -255
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            ' The DATA_SYU label tells these rows apart from the shipped and returned rows that
            ' GetSyukka writes under the same table name.
            strSQL.AppendLine("'受注残' AS DATA_SYU, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.GENBA_CD, ")
            strSQL.AppendLine(" H.JDATA_NO AS DATA_NO, ")
            strSQL.AppendLine(" H.JYU_NO, ")
            strSQL.AppendLine(" H.GENBA_NM1, ")
            strSQL.AppendLine(" H.GENBA_NM2, ")
            strSQL.AppendLine(" H.ADR1, ")
            strSQL.AppendLine(" H.ADR2, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            strSQL.AppendLine(" H.HAIT_TIME, ")
            strSQL.AppendLine(" H.START_YMD, ")
            strSQL.AppendLine(" B.HENK_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM,")
            strSQL.AppendLine(" IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM,")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D06_JYU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            strSQL.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine("  HN.TANPIN_FL = 1 AND ")
            strSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON ")
            strSQL.AppendLine("  HaitKB.HAIHEN_FL =  0 AND ")
            strSQL.AppendLine("  HaitKB.HAIHEN_CD = B.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON ")
            strSQL.AppendLine("  HenkKB.HAIHEN_FL =  1 AND ")
            strSQL.AppendLine("  HenkKB.HAIHEN_CD = B.HENK_KBN AND HenkKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" B.GYO_SYU_FL = 0 AND ")
            strSQL.AppendLine(" B.SYUKKA_FL <> 1 AND ")
            ' Only these two document type codes count as backlog orders.
            strSQL.AppendLine(" (B.DENKU_CD = '410' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '420') AND ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" B.HIN_CD = '" & SqlText(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD2 = '" & SqlText(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If (Trim(m_Joken.JyuNoFr) <> "") Then
                strSQL.AppendLine(" B.JYU_NO >= '" & SqlText(m_Joken.JyuNoFr) & "' AND ")
            End If
            If (Trim(m_Joken.JyuNoTo) <> "") Then
                strSQL.AppendLine(" B.JYU_NO <= '" & SqlText(m_Joken.JyuNoTo) & "' AND ")
            End If
            ' Although HNS is left joined, this condition fails when no item kind row matches, so
            ' such lines are dropped.
            strSQL.AppendLine("  HNS.HIN_SYU_BNR >= '101' AND ")
            strSQL.AppendLine(" (")
            ' A line qualifies if it has a return date on or after the period start and delivery
            ' by the period end, or has no return date and delivery by the period end, or has
            ' delivery inside the period.
            strSQL.AppendLine(" (B.HENK_YMD <> '' AND '" & SqlText(m_Joken.KikanFr) & "' <= B.HENK_YMD AND H.HAIT_YMD <= '" & SqlText(m_Joken.KikanTo) & "') OR ")
            strSQL.AppendLine(" (B.HENK_YMD = '' AND H.HAIT_YMD <= '" & SqlText(m_Joken.KikanTo) & "') OR ")
            strSQL.AppendLine(" ('" & SqlText(m_Joken.KikanFr) & "' <= H.HAIT_YMD AND H.HAIT_YMD <= '" & SqlText(m_Joken.KikanTo) & "')")
            strSQL.AppendLine(" ) AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY H.JDATA_NO ASC ")

            ' The table is created here and then shared with GetSyukka.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ReportDataSet, OrderTableName) < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Exit Function
            End If

            GetJyu = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Loads shipment records with their order line and header, labelled shipped or returned, whose
    ''' span touches the period. It selects the same columns in the same order as GetJyu, so both
    ''' result sets fit one table.
    ''' </summary>
    Private Function GetSyukka(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder()
        GetSyukka = -255
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            ' HEN_SUMI_FL = 0 means not yet returned; any other value is labelled returned.
            strSQL.AppendLine(" (CASE WHEN (SYUKKA.HEN_SUMI_FL = 0) THEN '出荷済'  ELSE '返却済' END) AS DATA_SYU, ")
            strSQL.AppendLine(" SYUKKA.TOKSK_CD, ")
            strSQL.AppendLine(" SYUKKA.GENBA_CD, ")
            strSQL.AppendLine(" SYUKKA.JDATA_NO AS DATA_NO, ")
            strSQL.AppendLine(" JH.JYU_NO, ")
            strSQL.AppendLine(" JH.GENBA_NM1, ")
            strSQL.AppendLine(" JH.GENBA_NM2, ")
            strSQL.AppendLine(" JH.ADR1, ")
            strSQL.AppendLine(" JH.ADR2, ")
            strSQL.AppendLine(" JB.HIN_CD, ")
            strSQL.AppendLine(" JB.KIKAKU, ")
            strSQL.AppendLine(" JH.HAIT_YMD, ")
            strSQL.AppendLine(" JH.HAIT_TIME, ")
            strSQL.AppendLine(" JH.START_YMD, ")
            ' An unreturned shipment shows the planned return date of its order line; a returned
            ' one shows its latest actual return date, or an empty string when none is recorded.
            strSQL.AppendLine(" (CASE WHEN (SYUKKA.HEN_SUMI_FL = 0) THEN JB.HENK_YMD ELSE ISNULL(HENK.HENK_YMD,'') END) AS HENK_YMD, ")
            strSQL.AppendLine(" SYUKKA.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM,")
            strSQL.AppendLine(" IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM,")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D08_SYUKKA AS SYUKKA ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
            strSQL.AppendLine("  JB.JDATA_NO = SYUKKA.JDATA_NO AND JB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN D06_JYU_HD AS JH ON ")
            strSQL.AppendLine("  JH.JDATA_NO = JB.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine("  HN.TANPIN_FL = 1 AND ")
            strSQL.AppendLine("  HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = SYUKKA.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON ")
            strSQL.AppendLine("  HaitKB.HAIHEN_FL =  0 AND ")
            strSQL.AppendLine("  HaitKB.HAIHEN_CD = JB.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON ")
            strSQL.AppendLine("  HenkKB.HAIHEN_FL =  1 AND ")
            strSQL.AppendLine("  HenkKB.HAIHEN_CD = JB.HENK_KBN AND HenkKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Collapses the return records to one row per shipment, so the join cannot multiply
            ' shipment rows.
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT SYUKKA_DATA_NO, MAX(HENK_YMD) AS HENK_YMD, SUM(HENK_SUR) AS HENK_SUR FROM D13_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HENK ON ")
            strSQL.AppendLine("  HENK.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" JB.GYO_SYU_FL = 0 AND ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" SYUKKA.HIN_CD = '" & SqlText(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlText(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD2 = '" & SqlText(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If (Trim(m_Joken.JyuNoFr) <> "") Then
                strSQL.AppendLine(" SYUKKA.JYU_NO >= '" & SqlText(m_Joken.JyuNoFr) & "' AND ")
            End If
            If (Trim(m_Joken.JyuNoTo) <> "") Then
                strSQL.AppendLine(" SYUKKA.JYU_NO <= '" & SqlText(m_Joken.JyuNoTo) & "' AND ")
            End If
            strSQL.AppendLine("  HNS.HIN_SYU_BNR >= '101' AND ")
            strSQL.AppendLine(" (")
            strSQL.AppendLine(" (")
            ' SQL AND binds tighter than OR, so the unparenthesised HEN_SUMI_FL = 0 AND (...)
            ' forms the second branch. Returned rows need their latest return on or after the
            ' period start; unreturned rows use GetJyu's first two rules.
            strSQL.AppendLine("  SYUKKA.HEN_SUMI_FL = 1 AND ")
            strSQL.AppendLine(" ('" & SqlText(m_Joken.KikanFr) & "' <= IsNull(HENK.HENK_YMD,'') AND JH.HAIT_YMD <= '" & SqlText(m_Joken.KikanTo) & "' ) ")
            strSQL.AppendLine(" ) OR ")
            strSQL.AppendLine("  SYUKKA.HEN_SUMI_FL = 0 AND ")
            strSQL.AppendLine(" (")
            strSQL.AppendLine(" (JB.HENK_YMD <> '' AND '" & SqlText(m_Joken.KikanFr) & "' <= JB.HENK_YMD AND JH.HAIT_YMD <= '" & SqlText(m_Joken.KikanTo) & "') OR ")
            strSQL.AppendLine(" (JB.HENK_YMD = '' AND JH.HAIT_YMD <= '" & SqlText(m_Joken.KikanTo) & "')")
            strSQL.AppendLine(" ) ")
            strSQL.AppendLine(" ) AND ")
            strSQL.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Orders the rows by order, then order line, then shipment.
            strSQL.AppendLine("ORDER BY SYUKKA.JDATA_NO ASC, SYUKKA.JMEI_SEQ ASC, SYUKKA.SYUKKA_DATA_NO ASC ")

            ' Same table name as GetJyu, so both result sets are written under OrderTableName.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ReportDataSet, OrderTableName) < 0 Then
                PO_ErrMsg = "出荷データの読み込みに失敗しました"
                Exit Function
            End If

            GetSyukka = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Copies every row under OrderTableName into a new table named C_T_UNIT_URI within the same
    ''' data set and points m_dtUri at it.
    ''' </summary>
    Private Function MakeUriUnitTable(ByRef PO_ErrMsg As String) As Integer
        MakeUriUnitTable = -255
        Dim i As Integer
        Try
            PO_ErrMsg = ""

            ' Clone copies the columns and constraints but no rows; the loop below fills it.
            Dim dtTmp As DataTable = ReportDataSet.Tables(OrderTableName).Clone
            ' Renamed before Add, because adding a second table named OrderTableName would throw.
            dtTmp.TableName = C_T_UNIT_URI

            ' ImportRow copies each row's values and state into the clone, keeping the source
            ' order.
            For i = 0 To ReportDataSet.Tables(OrderTableName).Rows.Count - 1
                dtTmp.ImportRow(ReportDataSet.Tables(OrderTableName).Rows(i))
            Next

            ReportDataSet.Tables.Add(dtTmp)
            m_dtUri = ReportDataSet.Tables(C_T_UNIT_URI)

            MakeUriUnitTable = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function


End Module
