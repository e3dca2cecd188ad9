''' <summary>
''' Builds a per-warehouse, per-product, per-day forecast of rental stock from the database, using
''' the conditions held in MDL_LG07_Main.m_Joken. GetData lays out one typKikan per day and the
''' quoted warehouse list. It then runs the Get_ and GetSonota_ queries in a fixed order into the
''' shared DataSet m_ds, checking the progress form's cancel flag between steps. MakeYotei_Itiran
''' then runs once per warehouse: for each product, MakeItiranSurZen and SetDataRow_Zen give the
''' opening column, MakeItiranSurArr fills the day buckets, and running totals produce five labelled
''' rows. Functions taking PO_ErrMsg return 0 on success and -255 otherwise.
''' </summary>
Module ForecastQueries

    ''' <summary>
    ''' Search conditions for one run. The string period bounds go straight into SQL text and are
    ''' compared with yyyyMMdd columns, while the Date copies drive the day list and the index
    ''' arithmetic, so both forms must describe the same day.
    ''' </summary>
    Public Structure Joken
        Public KikanFr As String
        Public KikanTo As String
        Public ProductCode As String
        ''' <summary>
        ''' Selected warehouse codes. When empty, every query omits the SOUKO_CD column and
        ''' grouping, quantities are summed over all warehouses and GetData builds a single table;
        ''' otherwise one output table is built per code, in list order.
        ''' </summary>
        Public SoukoCd As List(Of String)

        ''' <summary>
        ''' Optional classification filters; each non-empty value adds an equality test on
        ''' HIN_BNR_CD1, 2 or 3 of the product master to every query.
        ''' </summary>
        Public ProductClass1 As String
        Public ProductClass2 As String
        Public ProductClass3 As String
        ''' <summary>
        ''' Name filter, wrapped as N'%value%' so LIKE matches the text anywhere in HIN_NM; single
        ''' quotes in it are doubled by ToSqlText.
        ''' </summary>
        Public HinNm_Like As String

        ''' <summary>
        ''' Date forms of the period bounds, set only through SetKikanFr and SetKikanTo; Initialize
        ''' leaves them untouched.
        ''' </summary>
        Public dateKikanFr As Date
        Public dateKikanTo As Date

        ''' <summary>
        ''' When True, return-based rows get a maintenance-finish date of return date plus
        ''' SEIBI_NISSU, the 整備中 row is added to the grid, and the opening available quantity does
        ''' not add MI_SEIBI_SUR back.
        ''' </summary>
        Public Hyoji_SeibiChu As Boolean
        ''' <summary>
        ''' When True, a product is dropped unless some day in the period has a non-zero 出庫 or 入庫
        ''' quantity.
        ''' </summary>
        Public Jogai_Hassei0 As Boolean
        ''' <summary>
        ''' When True, a product is dropped only if it has no movement in the period, zero stock
        ''' before the period and zero opening lent-out quantity; Initialize turns this on.
        ''' </summary>
        Public Jogai_All0 As Boolean

        ''' <summary>
        ''' Comma-separated, quoted and escaped form of SoukoCd for SQL IN lists, rebuilt by GetData
        ''' before any query runs.
        ''' </summary>
        Public SoukoCdSql As String


        ''' <summary>
        ''' Resets to an empty search: no product, class or name filter, all warehouses, maintenance
        ''' display off and only the all-zero exclusion on.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            ProductCode = ""
            SoukoCd = New List(Of String)
            ProductClass1 = ""
            ProductClass2 = ""
            ProductClass3 = ""
            HinNm_Like = ""
            Hyoji_SeibiChu = False
            Jogai_Hassei0 = False
            Jogai_All0 = True
            SoukoCdSql = ""
        End Sub
        ''' <summary>
        ''' Setting both fields here keeps them in step; assigning KikanFr directly would leave
        ''' dateKikanFr, which GetData and RetKikanIdx use, on another day than the SQL filters.
        ''' </summary>
        Public Sub SetKikanFr(ByVal PI_ymd As String)
            KikanFr = PI_ymd
            dateKikanFr = Com06.Com06_ToDate(KikanFr, False)
        End Sub
        ''' <summary>
        ''' Same pairing for the period end: GetData's day loop stops at dateKikanTo, while the
        ''' queries filter with the KikanTo string.
        ''' </summary>
        Public Sub SetKikanTo(ByVal PI_ymd As String)
            KikanTo = PI_ymd
            dateKikanTo = Com06.Com06_ToDate(KikanTo, False)
        End Sub
    End Structure

    '一覧の期間
    Public Structure typKikan
        ''' <summary>年月日（yyyyMMdd)</summary>
        Public DateKey As String
        ''' <summary>Date型の年月日</summary>
        Public dateYmd As Date
        ''' <summary>曜日(月〜日)</summary>
        Public WeekdayName As String
        ''' <summary>結合セル数（月の1日のとき、その月の日数をセット)</summary>
        Public ColSpan As Long
        ''' <summary>初期処理</summary>
        ''' <param name="PI_date">セットする日付</param>
        ''' <param name="PI_ColSpan">結合セル数（月の1日のとき、その月の日数をセットする。省略時-1）</param>
        Public Sub Initialize(ByVal PI_date As Date, Optional ByVal PI_ColSpan As Long = -1)
            ' DateKey doubles as the column name that AddColumn_Itiran creates and
            ' MakeYotei_Itiran writes to, so its yyyyMMdd format must stay; the invariant format
            ' info keeps it on the Gregorian calendar whatever the current culture.
            Me.dateYmd = PI_date
            Me.DateKey = PI_date.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' All seven DayOfWeek values are covered, so WeekdayName is always one of 月 to 日.
            Select Case PI_date.DayOfWeek
                Case DayOfWeek.Monday
                    Me.WeekdayName = "月"
                Case DayOfWeek.Tuesday
                    Me.WeekdayName = "火"
                Case DayOfWeek.Wednesday
                    Me.WeekdayName = "水"
                Case DayOfWeek.Thursday
                    Me.WeekdayName = "木"
                Case DayOfWeek.Friday
                    Me.WeekdayName = "金"
                Case DayOfWeek.Saturday
                    Me.WeekdayName = "土"
                Case DayOfWeek.Sunday
                    Me.WeekdayName = "日"
            End Select
            ' -1 marks a day that does not open a header span; GetData passes a positive count
            ' only for the first listed day of each month.
            Me.ColSpan = PI_ColSpan
        End Sub
    End Structure

    '１行分の情報
    Public Structure OneLine
        ''' <summary>データ種別</summary>
        Public DATA_SYU As String
        ''' <summary>受注データNO</summary>
        Public JDATA_NO As Integer
        ''' <summary>受注№</summary>
        Public OrderNo As String
        ''' <summary>得意先コード</summary>
        Public TOKSK_CD As String
        ''' <summary>得意先ランク</summary>
        Public TOKSK_RM As String
        ''' <summary>出荷予定日（受注のとき)/返却予定日(出荷のとき)</summary>
        Public HAIT_YMD As String
        ''' <summary>出荷予定時刻</summary>
        Public HAIT_TIME As String

        ''' <summary>返却予定日(受注のとき)</summary>
        Public HENK_YMD As String
        ''' <summary>返却遅れのときの返却予定日</summary>
        Public HENK_YMD_Okure As String

        ''' <summary>整備完了予定日</summary>
        Public SEIBI_YMD As String
        ''' <summary>倉庫コード</summary>
        Public SOUKO_CD As String
        ''' <summary>倉庫略称</summary>
        Public SOUKO_RM As String

        ''' <summary>貸出中数量</summary>
        Public KASI_SUR As Decimal
        ''' <summary>期間数量</summary>
        Public Quantities As List(Of Decimal)
        ''' <summary>メモ欄</summary>
        Public memo As List(Of String)

        ''' <summary>受注数</summary>
        Public OrderQuantity As Decimal

        ''' <summary>
        ''' Clears every field and sets only the customer short name. New lists are created here;
        ''' because OneLine is a structure, copies taken afterwards share these same list objects.
        ''' </summary>
        Public Sub Initialize(ByVal PI_Nm As String)
            DATA_SYU = ""
            JDATA_NO = 0
            OrderNo = ""
            TOKSK_CD = ""
            TOKSK_RM = PI_Nm
            HAIT_YMD = ""
            HAIT_TIME = ""
            HENK_YMD = ""
            HENK_YMD_Okure = ""
            SEIBI_YMD = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            KASI_SUR = 0
            Quantities = New List(Of Decimal)
            memo = New List(Of String)
            OrderQuantity = 0
        End Sub
    End Structure

    '期間毎数量
    Public Structure typKikanSur
        ''' <summary>
        ''' yyyyMMdd key copied from m_kikanList so an array slot can be matched to its grid column.
        ''' </summary>
        Public DateKey As String

        '=====
        '出荷
        '=====
        '受注残（レンタル）
        Public out_JyuZanRent As Decimal
        '受注残（売上）
        Public out_JyuZanSale As Decimal
        '出荷数
        Public out_SyukkaRent As Decimal
        '出荷数
        Public out_SyukkaSale As Decimal
        '売上数
        Public out_Hanbai As Decimal
        '出庫数
        Public out_Syukko As Decimal
        '受渡（検収）
        Public out_Messon As Decimal
        '整備完了（帳簿移動）
        Public out_SeiEndChobo As Decimal

        '=========
        '返却
        '=========
        '受注残 予定日あり
        Public InOrder As Decimal
        '出荷
        Public InShipment As Decimal
        '返却数
        Public in_Henk As Decimal
        'その他入出庫
        Public in_Sonota As Decimal
        '整備完了（帳簿移動）
        Public in_SeiEndChobo As Decimal

        '===================
        '整備完了（検収）
        '-------------------
        '★検収の整備完了
        '★出荷の整備完了
        Public seibiOut As Decimal
        '★検収の整備完了
        '★出荷の整備完了
        Public seibiIn As Decimal

        '========================
        'ここより予定数欄
        '========================
        Public ForecastIn As Decimal
        ''' <summary>
        ''' Total outflow of the day, the sum MakeYotei_Itiran forms from the out_ buckets, of which
        ''' out_SyukkaSale is not one; in SurZen it holds the opening backlog instead.
        ''' </summary>
        Public yot_Out As Decimal
        ''' <summary>
        ''' Running available quantity: previous value minus yot_Out plus ForecastIn plus seibiIn
        ''' minus seibiOut, starting from SurZen's opening value.
        ''' </summary>
        Public yot_KasiKano As Decimal      '貸出可能数量
        ''' <summary>
        ''' Running lent-out quantity, carried forward from the previous day.
        ''' </summary>
        Public yot_KasiChu As Decimal
        ''' <summary>
        ''' Running quantity under maintenance: previous value plus seibiOut minus seibiIn.
        ''' </summary>
        Public yot_SeibiChu As Decimal


        ''' <summary>
        ''' MakeYotei_Itiran calls this for every day slot and for SurZen before each product, so
        ''' totals never carry from one product to the next; DateKey is set again right after.
        ''' </summary>
        Public Sub Initialize()
            DateKey = ""
            out_JyuZanRent = 0
            out_JyuZanSale = 0
            out_SyukkaRent = 0
            out_SyukkaSale = 0
            out_Hanbai = 0
            out_Syukko = 0
            out_Messon = 0
            out_SeiEndChobo = 0

            InOrder = 0
            InShipment = 0
            in_Henk = 0
            in_Sonota = 0
            in_SeiEndChobo = 0

            seibiIn = 0
            seibiOut = 0

            ForecastIn = 0
            yot_Out = 0
            yot_KasiKano = 0
            yot_KasiChu = 0
            yot_SeibiChu = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Source tag written as the constant SONOTA_DATA_SYU column by the GetSonota_ queries:
    ''' OrderBalance 0, Purchase 1, Receipt 2, Dispatch 3, SeibiKanryo 4.
    ''' </summary>
    Public Enum sonotaDataSyu As Integer
        OrderBalance = 0
        Purchase
        Receipt
        Dispatch
        SeibiKanryo
    End Enum

    ''' <summary>
    ''' DataSet holding every query result under its own table name for one GetData call; created at
    ''' the start of GetData and disposed in its Finally.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Stock totals before the period, per product and, when warehouses are selected, per
    ''' warehouse, from Get_EigyoZai.
    ''' </summary>
    Private m_dtEigyoZai As DataTable
    ''' <summary>
    ''' Active products from Get_HinMst; its rows decide which products get grid rows and in what
    ''' order.
    ''' </summary>
    Private m_dtHinMst As DataTable
    ''' <summary>
    ''' Open order lines from Get_JyuZan, used for both opening and per-day quantities.
    ''' </summary>
    Private m_dtJyuZan As DataTable
    ''' <summary>
    ''' Rental shipments with their already returned quantities, from Get_PutRental.
    ''' </summary>
    Private m_dtSyukka As DataTable
    ''' <summary>
    ''' Non-rental sales lines from Get_UriHanbai.
    ''' </summary>
    Private m_dtHanbai As DataTable
    ''' <summary>
    ''' Return records from Get_Henkyaku, matched to shipments by JDATA_NO and JMEI_SEQ in
    ''' SetDataRow_Zen.
    ''' </summary>
    Private m_dtHenk As DataTable
    ''' <summary>
    ''' Inspection lines from Get_Kensyu.
    ''' </summary>
    Private m_dtKensyu As DataTable
    ''' <summary>
    ''' Maintenance completions keyed to the inspecting warehouse, with the quantity booked to
    ''' another warehouse.
    ''' </summary>
    Private m_dtSeibiKanryo As DataTable
    ''' <summary>
    ''' Maintenance completions keyed to the receiving warehouse, holding only quantities that
    ''' changed warehouse.
    ''' </summary>
    Private m_dtSeibiKanryo_Cyobo As DataTable

    ''' <summary>
    ''' Single table shared by the order-balance, purchase and receipt queries, which all pass the
    ''' table name sonota; GetData takes this reference only after all three have run.
    ''' </summary>
    Private m_dtSonota As DataTable
    ''' <summary>
    ''' Dispatch rows from GetSonota_Syukko, taken from m_ds by GetData in the same way as
    ''' m_dtSonota.
    ''' </summary>
    Private m_dtSyukko As DataTable

    ''' <summary>
    ''' Result of GetData: one grid table per warehouse that produced at least one row, named by the
    ''' warehouse short name.
    ''' </summary>
    Public m_dtYoteiItiran As New List(Of DataTable)
    ''' <summary>
    ''' One entry per day from dateKikanFr to dateKikanTo inclusive; its index is the day index
    ''' RetKikanIdx returns and the slot in every typKikanSur array.
    ''' </summary>
    Public m_kikanList As New List(Of typKikan)
    ''' <summary>
    ''' Runs the whole load. Order matters: the day list and SoukoCdSql must exist before any query,
    ''' every table must be loaded before MakeYotei_Itiran, and m_dtSonota and m_dtSyukko are read
    ''' from m_ds only after their queries. A cancel or any failing step leaves -255 with the reason
    ''' in PO_ErrMsg.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless every step reaches the end of the Try block.
        Dim RetBln As Integer = -255

        Try
            PO_ErrMsg = ""

            m_ds = New DataSet
            ' Primes the progress bar on the processing form before the query steps, each of which
            ' is followed by CountUp(0).
            MDL_LG07_Main.m_frmSyori.SetBarValue(11, 0, 0)

            Dim dateKikan As Date
            ' Holds the month number of the last day that opened a header span; it starts at 0,
            ' which matches no month, so the first day always opens one.
            Dim intColSpan As Integer
            m_kikanList.Clear()
            dateKikan = MDL_LG07_Main.m_Joken.dateKikanFr
            ' Walks every day of the period inclusive; if the start is after the end nothing is
            ' added, and MakeYotei_Itiran then fails on m_kikanList(0), which its catch reports as
            ' an error.
            While dateKikan <= MDL_LG07_Main.m_Joken.dateKikanTo
                Dim typ As New typKikan

                ' First listed day of a month: it gets ColSpan equal to the days left in that
                ' month within the period.
                If intColSpan <> dateKikan.Month Then
                    Dim dateMonthTo As Date
                    ' Last day of the current month, found as the first of the next month minus
                    ' one day, which covers months of 28 to 31 days and the step into January.
                    dateMonthTo = (New Date(dateKikan.AddMonths(1).Year, dateKikan.AddMonths(1).Month, 1)).AddDays(-1)
                    ' The month ends before the period does, so the span runs to month end;
                    ' example: starting on the 30th of a 31-day month gives DateDiff 1 plus 1, a
                    ' span of 2.
                    If dateMonthTo < MDL_LG07_Main.m_Joken.dateKikanTo Then
                        typ.Initialize(dateKikan, DateDiff(DateInterval.Day, dateKikan, dateMonthTo) + 1)
                    Else
                        ' The period ends inside this month, so the span stops at dateKikanTo;
                        ' example: a period ending on the 2nd gives the 1st a span of 2.
                        typ.Initialize(dateKikan, DateDiff(DateInterval.Day, dateKikan, MDL_LG07_Main.m_Joken.dateKikanTo) + 1)
                    End If
                    ' Remembering only the month number is enough because the days are
                    ' consecutive, so each month boundary changes it.
                    intColSpan = dateKikan.Month
                Else
                    ' Days inside an already opened month get -1.
                    typ.Initialize(dateKikan, -1)
                End If

                m_kikanList.Add(typ)

                dateKikan = dateKikan.AddDays(1)
            End While


            ' Rebuilt from scratch each run so a previous run's list does not linger.
            MDL_LG07_Main.m_Joken.SoukoCdSql = ""
            For cnt As Integer = 0 To MDL_LG07_Main.m_Joken.SoukoCd.Count - 1
                If MDL_LG07_Main.m_Joken.SoukoCdSql <> "" Then
                    MDL_LG07_Main.m_Joken.SoukoCdSql += ","
                End If
                ' Each code is quoted with inner quotes doubled; example: codes 01 and 02 give
                ' '01' ,'02' with a trailing space, ready to drop into SOUKO_CD IN (...).
                MDL_LG07_Main.m_Joken.SoukoCdSql += "'" & ToSqlText(MDL_LG07_Main.m_Joken.SoukoCd.Item(cnt)) & "' "
            Next

            ' Lets the processing form handle pending clicks so a Cancel press is seen here; the
            ' same check follows each query step.
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                ' Exit Try goes straight to Finally with RetBln still -255.
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Stock before the period and the product master come first; the master later drives
            ' the per-product loop.
            If Get_EigyoZai(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            If Get_HinMst(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Order backlog, needed by both the opening totals and the day buckets.
            If Get_JyuZan(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Rental shipments; their outstanding quantities feed InShipment, the lent-out total
            ' and the maintenance buckets.
            If Get_PutRental(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Non-rental sales, counted on their ship day.
            If Get_UriHanbai(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Return records, used only to reduce the opening lent-out quantity.
            If Get_Henkyaku(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Inspection data, source of in_Henk, out_Messon and maintenance dates.
            If Get_Kensyu(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Maintenance completions for the inspecting warehouse, followed by the receiving-side
            ' query.
            If Get_SeibiKanryo(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            If Get_SeibiKanryo_Cyobo(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' This call and the next two all pass the table name sonota, and only that one table
            ' is read as m_dtSonota.
            If GetSonota_HtuZan(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            If GetSonota_Sir(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            If GetSonota_Nyuuko(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Dispatches go to their own table, syukko, later counted as out_Syukko.
            If GetSonota_Syukko(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            MDL_LG07_Main.m_frmSyori.CountUp(0)

            ' Taken here because the GetSonota_ functions do not set these fields themselves.
            m_dtSonota = m_ds.Tables.Item("sonota")
            m_dtSyukko = m_ds.Tables.Item("syukko")

            ' Clears earlier results, so after a failed or cancelled run the list holds only
            ' tables built before the stop.
            m_dtYoteiItiran.Clear()
            ' One grid per selected warehouse; a failure for any warehouse stops the remaining
            ' ones.
            If MDL_LG07_Main.m_Joken.SoukoCd.Count > 0 Then
                For cnt As Integer = 0 To MDL_LG07_Main.m_Joken.SoukoCd.Count - 1
                    If MakeYotei_Itiran(MDL_LG07_Main.m_Joken.SoukoCd.Item(cnt), PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                Next
            Else
                ' No warehouse selected: a single grid with an empty warehouse code, whose filters
                ' then leave SOUKO_CD out.
                If MakeYotei_Itiran("", PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            ' Reached only when every step succeeded without a cancel.
            RetBln = 0

        Catch ex As Exception
            ' GetFrame(0) of a trace taken here is this method, so the message names the module
            ' and method where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Disposes the intermediate DataSet on every path; the grid tables in m_dtYoteiItiran
            ' are separate DataTables built from it and are kept.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads each filtered product with its stock totals before the period start. The product
    ''' master is the left side of a LEFT JOIN, so a product with no movements still appears with
    ''' zeros; with warehouses selected there is one row per product and warehouse with history, or
    ''' a single row with SOUKO_CD 0 when there is none.
    ''' </summary>
    Public Function Get_EigyoZai(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" IsNull(RUI.SOUKO_CD, 0) AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" IsNull(RUI.SUR, 0) AS SUR, ")
            StrSQL.AppendLine(" IsNull(RUI.MI_SEIBI_SUR, 0) AS MI_SEIBI_SUR, ")
            StrSQL.AppendLine(" HN.HIN_CD ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" M52_HIN AS HN ")
            StrSQL.AppendLine("LEFT JOIN ")
            StrSQL.AppendLine("--  倉庫商品累計SUM  -------------->")
            StrSQL.AppendLine("(")
            StrSQL.AppendLine("SELECT ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" HIN_CD, ")
            StrSQL.AppendLine(" SUM(SUR) AS SUR, ")
            StrSQL.AppendLine(" SUM(MI_SEIBI_SUR) AS MI_SEIBI_SUR ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" R31_SOUKO_HIN ")
            StrSQL.AppendLine("WHERE ")
            ' Movements with slip types E12 and E13 are left out of the totals.
            StrSQL.AppendLine(" DENKU_CD <> 'E12' AND ")
            StrSQL.AppendLine(" DENKU_CD <> 'E13' AND ")
            ' Strictly before KikanFr, so the first day's own movements are not in the opening
            ' stock.
            StrSQL.AppendLine(" INOUT_YMD < " & "'" & MDL_LG07_Main.m_Joken.KikanFr & "' AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" HIN_CD = " & "'" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCdSql <> "" Then
                StrSQL.AppendLine("  SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            StrSQL.AppendLine(" KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' Groups by warehouse only when warehouses are selected, matching whether SOUKO_CD
                ' is selected at all.
                StrSQL.AppendLine(" GROUP BY SOUKO_CD, HIN_CD ")
            Else
                StrSQL.AppendLine(" GROUP BY HIN_CD ")
            End If
            StrSQL.AppendLine("--  倉庫商品累計SUM  <--------------")
            StrSQL.AppendLine(" ) AS RUI ON ")
            StrSQL.AppendLine("  RUI.HIN_CD = HN.HIN_CD ")
            StrSQL.AppendLine(" WHERE ")
            ' The outer filters repeat the product code test and add the class and name tests,
            ' which the inner total cannot apply because it has no master columns.
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" HN.HIN_CD = " & "'" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            ' Every optional test above ends in AND, so this company test must always come last to
            ' close the condition.
            StrSQL.AppendLine("  HN.KAISYA_CD = " & "'" & gstrKaiCd & "'")
            StrSQL.AppendLine(" ORDER BY HN.HIN_CD")

            ' A negative result from ExecuteAdapter is treated as failure; on success the table is
            ' looked up in m_ds by the same name.
            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "EigyoZai") < 0 Then
                PO_ErrMsg = "営業在庫データの読み込みに失敗しました"
                Exit Try
            Else

                m_dtEigyoZai = m_ds.Tables.Item("EigyoZai")

            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads active products (SIYO_KBN = 1) matching the filters, with name and SEIBI_NISSU, sorted
    ''' by code; MakeYotei_Itiran makes grid rows for these products only, in this order.
    ''' </summary>
    Public Function Get_HinMst(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(" HN.HIN_CD, ")
            StrSQL.AppendLine(" HN.HIN_NM, ")
            ' SEIBI_NISSU is later read with CInt, so a NULL value here makes MakeYotei_Itiran
            ' fail for the warehouse.
            StrSQL.AppendLine(" HN.SEIBI_NISSU ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" M52_HIN AS HN ")
            StrSQL.AppendLine(" WHERE ")
            StrSQL.AppendLine(" HN.SIYO_KBN = 1 AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" HN.HIN_CD = " & "'" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine("  HN.KAISYA_CD = " & "'" & gstrKaiCd & "'")
            StrSQL.AppendLine(" ORDER BY HN.HIN_CD")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "HinMst") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Exit Try
            Else

                m_dtHinMst = m_ds.Tables.Item("HinMst")

            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads open order lines, one row per line, with the ship date from the header and the return
    ''' date from the line. SUR is the full line quantity; rental or sale is decided later from
    ''' HIN_SYU_BNR.
    ''' </summary>
    Public Function Get_JyuZan(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            ' Constant label so backlog rows carry the same DATA_SYU column as shipment rows.
            StrSQL.AppendLine(" '受注残' AS DATA_SYU, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" IsNull(B.SOUKO_CD, 0) AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" IsNull(B.HIN_CD, '') AS HIN_CD, ")
            StrSQL.AppendLine(" H.TOKSK_CD, ")
            StrSQL.AppendLine(" H.JDATA_NO, ")
            StrSQL.AppendLine(" H.JYU_NO, ")
            StrSQL.AppendLine(" IsNull(B.LINE_NO, 0) AS LINE_NO, ")
            StrSQL.AppendLine(" IsNull(B.SOUKO_CD, '') AS SOUKO_CD, ")
            StrSQL.AppendLine(" H.HAIT_YMD, ")
            StrSQL.AppendLine(" H.HAIT_TIME, ")
            StrSQL.AppendLine(" IsNull(B.HENK_YMD, '') AS HENK_YMD, ")
            StrSQL.AppendLine(" '' AS HENK_YMD_Okure, ")
            ' With maintenance display on, SEIBI_YMD is the return date plus SEIBI_NISSU days in
            ' style 112 (yyyyMMdd); example: return on day 10 with SEIBI_NISSU 3 gives day 13. An
            ' empty return date stays empty.
            If MDL_LG07_Main.m_Joken.Hyoji_SeibiChu Then
                StrSQL.AppendLine(" (CASE  ")
                StrSQL.AppendLine("  WHEN IsNull(B.HENK_YMD, '')='' THEN '' ")
                StrSQL.AppendLine("  ELSE CONVERT(varchar, DATEADD( day, IsNull(HN.SEIBI_NISSU, 0), CONVERT(datetime, B.HENK_YMD, 112)), 112) ")
                StrSQL.AppendLine("  END ) AS SEIBI_YMD, ")
            Else
                ' With it off, SEIBI_YMD equals HENK_YMD, so MakeItiranSurArr adds the same SUR to
                ' seibiOut and seibiIn on the same day and backlog leaves the 整備中 row unchanged.
                StrSQL.AppendLine(" IsNull(B.HENK_YMD, '') AS SEIBI_YMD, ")
            End If
            StrSQL.AppendLine(" IsNull(B.HIN_SYU_CD, '') AS HIN_SYU_CD, ")
            StrSQL.AppendLine(" IsNull(B.SUR, 0) AS SUR, ")
            ' Backlog has nothing returned yet; the zero column gives these rows the same shape as
            ' shipment rows.
            StrSQL.AppendLine(" 0 AS LAST_HEN_SUR, ")
            StrSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            StrSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            StrSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D06_JYU_HD AS H ")
            ' The WHERE clause tests line columns, so headers without a matching line drop out
            ' even though the join is a LEFT JOIN.
            StrSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS B ON ")
            StrSQL.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            StrSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            StrSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            StrSQL.AppendLine("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            ' Only normal lines of slip types 410 and 420 that are not fully shipped count as
            ' backlog.
            StrSQL.AppendLine(" B.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.Normal) & " AND ")
            ' Lines without a return date, or returning on or after the period start, are kept;
            ' lines returning earlier cannot affect the period.
            StrSQL.AppendLine(" ((B.HENK_YMD = '') OR ")
            StrSQL.AppendLine("  (B.HENK_YMD <> '' AND B.HENK_YMD >= '" & MDL_LG07_Main.m_Joken.KikanFr & "')) AND ")
            StrSQL.AppendLine(" B.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & " AND ")
            StrSQL.AppendLine(" (B.DENKU_CD = '410' OR ")
            StrSQL.AppendLine("  B.DENKU_CD = '420') AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCdSql <> "" Then
                StrSQL.AppendLine("  B.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = " & "'" & gstrKaiCd & "' ")
            ' Sorted by ship date, then order number.
            StrSQL.AppendLine("ORDER BY H.HAIT_YMD ASC, H.JYU_NO ASC ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "JyuZan") < 0 Then
                PO_ErrMsg = "受注残データの読み込みに失敗しました"
                Exit Try
            Else
                m_dtJyuZan = m_ds.Tables.Item("JyuZan")
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads rental shipments (HIN_SYU_BNR 101 and above) shipped up to KikanTo, together with how
    ''' much has come back. Each row carries the return date to use, the maintenance-finish date and
    ''' an overdue marker, each chosen from the return flag and the scheduled return date.
    ''' </summary>
    Public Function Get_PutRental(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(" (CASE  ")
            ' 返却遅 marks a shipment not yet returned whose scheduled return date lies before the
            ' period start; every other row is 出荷済.
            StrSQL.AppendLine("  WHEN (HEN_SUMI_FL = " & CInt(FKDef.genmHenSumiFl.Mi) & " AND IsNull(JB.HENK_YMD, '') <> '' AND IsNull(JB.HENK_YMD, '') < '" & MDL_LG07_Main.m_Joken.KikanFr & "') THEN '返却遅' ")
            StrSQL.AppendLine("  ELSE '出荷済' ")
            StrSQL.AppendLine("  END ) AS DATA_SYU, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" SYUKKA.SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" SYUKKA.HIN_CD, ")
            StrSQL.AppendLine(" SYUKKA.TOKSK_CD, ")
            StrSQL.AppendLine(" SYUKKA.JDATA_NO, ")
            StrSQL.AppendLine(" SYUKKA.JYU_NO, ")
            StrSQL.AppendLine(" IsNull(JB.LINE_NO, 0) LINE_NO, ")
            StrSQL.AppendLine(" SYUKKA.JMEI_SEQ,  ")
            StrSQL.AppendLine(" SYUKKA.HAIT_YMD, ")
            StrSQL.AppendLine(" IsNull(JH.HAIT_TIME, '') AS HAIT_TIME, ")
            StrSQL.AppendLine(" (CASE  ")
            ' Return date chosen in order: the actual return date when returned; empty when the
            ' scheduled date is before the period start, which also catches an empty scheduled
            ' date since '' sorts first; otherwise the scheduled date.
            StrSQL.AppendLine("  WHEN HEN_SUMI_FL = " & CInt(FKDef.genmHenSumiFl.Sumi) & " THEN HEN_SUMI_YMD ")
            StrSQL.AppendLine("  WHEN IsNull(JB.HENK_YMD, '') < '" & MDL_LG07_Main.m_Joken.KikanFr & "' THEN '' ")
            StrSQL.AppendLine("  ELSE IsNull(JB.HENK_YMD, '') ")
            StrSQL.AppendLine("  END ) AS HENK_YMD, ")
            StrSQL.AppendLine(" (CASE  ")
            ' Same three cases for the maintenance-finish date, adding SEIBI_NISSU days to
            ' whichever return date applies; unlike the backlog query, this does not depend on
            ' Hyoji_SeibiChu.
            StrSQL.AppendLine("  WHEN HEN_SUMI_FL = " & CInt(FKDef.genmHenSumiFl.Sumi) & " THEN CONVERT(varchar, DATEADD( day, IsNull(HN.SEIBI_NISSU, 0), CONVERT(datetime, HEN_SUMI_YMD, 112)), 112)  ")
            StrSQL.AppendLine("  WHEN IsNull(JB.HENK_YMD, '') < '" & MDL_LG07_Main.m_Joken.KikanFr & "' THEN '' ")
            StrSQL.AppendLine("  ELSE CONVERT(varchar, DATEADD( day, IsNull(HN.SEIBI_NISSU, 0), CONVERT(datetime, JB.HENK_YMD, 112)), 112) ")
            StrSQL.AppendLine("  END ) AS SEIBI_YMD, ")
            StrSQL.AppendLine(" (CASE  ")
            ' Keeps the overdue scheduled date separately, since HENK_YMD is blanked for these
            ' rows.
            StrSQL.AppendLine("  WHEN (HEN_SUMI_FL = " & CInt(FKDef.genmHenSumiFl.Mi) & " AND IsNull(JB.HENK_YMD, '') <> '' AND IsNull(JB.HENK_YMD, '') < '" & MDL_LG07_Main.m_Joken.KikanFr & "') THEN JB.HENK_YMD ")
            StrSQL.AppendLine("  ELSE '' ")
            StrSQL.AppendLine("  END ) AS HENK_YMD_Okure, ")
            StrSQL.AppendLine(" SYUKKA.HIN_SYU_CD, ")
            StrSQL.AppendLine(" SYUKKA.SYUKKA_SUR AS SUR, ")
            ' Quantity already returned for this shipment; MakeItiranSurArr subtracts it from SUR
            ' to get what is still out.
            StrSQL.AppendLine(" IsNull(HEN.HENK_SUR, 0) AS LAST_HEN_SUR, ")
            StrSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            StrSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            StrSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" D08_SYUKKA AS SYUKKA ")
            StrSQL.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
            StrSQL.AppendLine("  JB.JDATA_NO = SYUKKA.JDATA_NO AND JB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND ")
            StrSQL.AppendLine("  JB.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.Normal) & " AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" INNER JOIN D06_JYU_HD AS JH ON ")
            StrSQL.AppendLine("  JH.JDATA_NO = JB.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            StrSQL.AppendLine("  TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            StrSQL.AppendLine("  HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            StrSQL.AppendLine("  SO.SOUKO_CD = SYUKKA.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN ")
            ' Returns are summed per shipment before the join, so several partial returns give one
            ' row and do not multiply the shipment row.
            StrSQL.AppendLine("  (SELECT SUM(HENK_SUR) AS HENK_SUR, SYUKKA_DATA_NO ")
            StrSQL.AppendLine("   FROM D13_HENKYAK ")
            StrSQL.AppendLine("   WHERE ")
            StrSQL.AppendLine("    KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("   GROUP BY SYUKKA_DATA_NO ")
            StrSQL.AppendLine("  ) AS HEN ON ")
            StrSQL.AppendLine("  HEN.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")
            StrSQL.AppendLine("WHERE ")
            ' No lower bound on the ship date: shipments from before the period still matter while
            ' the goods are out.
            StrSQL.AppendLine(" (SYUKKA.HAIT_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            StrSQL.AppendLine(" HNS.HIN_SYU_BNR >= 101 AND ")
            ' Drops shipments returned more than 100 days before the period start; example: a
            ' period starting on day 200 of a year drops those returned before day 100.
            StrSQL.AppendLine(" (NOT (SYUKKA.HEN_SUMI_FL = " & CInt(FKDef.genmHenSumiFl.Sumi) & " AND ")
            StrSQL.AppendLine("       SYUKKA.HEN_SUMI_YMD < '" & MDL_LG07_Main.m_Joken.dateKikanFr.AddDays(-100).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "')) AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" SYUKKA.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCdSql <> "" Then
                StrSQL.AppendLine("  SYUKKA.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("ORDER BY JH.HAIT_YMD ASC, SYUKKA.JYU_NO ASC ")


            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "Syukka") < 0 Then
                PO_ErrMsg = "出荷データの読み込みに失敗しました（ﾚﾝﾀﾙ）"
                Exit Try
            Else
                m_dtSyukka = m_ds.Tables.Item("Syukka")
            End If
            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads non-rental sales lines (HIN_SYU_BNR below 101, except 51) of slip types 510, 520, 511
    ''' and 521, shipped on or after KikanFr.
    ''' </summary>
    Public Function Get_UriHanbai(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(" H.HAIT_YMD, ")
            StrSQL.AppendLine(" H.DEN_NO, ")
            StrSQL.AppendLine(" IsNull(B.LINE_NO, 0) AS LINE_NO, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" IsNull(B.SOUKO_CD, '') AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" IsNull(B.HIN_CD, '') AS HIN_CD, ")
            StrSQL.AppendLine(" IsNull(B.SOUKO_CD, '') AS SOUKO_CD, ")
            StrSQL.AppendLine(" IsNull(B.SUR, 0) AS SUR, ")
            StrSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D11_URI_HD AS H ")
            StrSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B ON ")
            StrSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            StrSQL.AppendLine("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            StrSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            StrSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            ' No upper bound here; rows after the period get an index past the array end and
            ' MakeItiranSurArr skips them.
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= H.HAIT_YMD ) AND ")
            StrSQL.AppendLine(" B.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.Normal) & " AND ")
            StrSQL.AppendLine(" HNS.HIN_SYU_BNR < 101 AND ")
            StrSQL.AppendLine(" HNS.HIN_SYU_BNR <> 51 AND ")
            ' Sales dated before gunyZAIKO_KAISI_YMD are left out even inside the period.
            StrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' <= H.HAIT_YMD AND ")
            StrSQL.AppendLine(" (B.DENKU_CD = '510' OR ")
            StrSQL.AppendLine("  B.DENKU_CD = '520' OR ")
            StrSQL.AppendLine("  B.DENKU_CD = '511' OR ")
            StrSQL.AppendLine("  B.DENKU_CD = '521') AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCdSql <> "" Then
                StrSQL.AppendLine("  B.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "Hanbai") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました（ﾚﾝﾀﾙ以外）"
                Exit Try
            Else

                m_dtHanbai = m_ds.Tables.Item("Hanbai")

            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads every return record for shipments made up to KikanTo, with the shipment's product and
    ''' order-line keys. No warehouse filter is applied, and SetDataRow_Zen looks rows up by
    ''' JDATA_NO and JMEI_SEQ only.
    ''' </summary>
    Public Function Get_Henkyaku(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" HENK.SOUKO_CD AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" IsNull(SYUKKA.HIN_CD, '') AS HIN_CD, ")
            StrSQL.AppendLine(" IsNull(SYUKKA.TOKSK_CD, '') AS TOKSK_CD, ")
            StrSQL.AppendLine(" HENK.JDATA_NO, ")
            StrSQL.AppendLine(" HENK.JYU_NO, ")
            StrSQL.AppendLine(" IsNull(SYUKKA.JMEI_SEQ, 0) AS JMEI_SEQ, ")
            StrSQL.AppendLine(" HENK.SOUKO_CD, ")
            StrSQL.AppendLine(" HENK.HENK_YMD AS HENK_YMD, ")
            ' SEIBI_NISSU is the product's value only when maintenance display is on, otherwise 0.
            If MDL_LG07_Main.m_Joken.Hyoji_SeibiChu Then
                StrSQL.AppendLine(" ISNull(HN.SEIBI_NISSU, 0) AS SEIBI_NISSU,  ")
            Else
                StrSQL.AppendLine(" 0 AS SEIBI_NISSU,  ")
            End If
            StrSQL.AppendLine(" HENK.HENK_SUR AS SUR ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" D13_HENKYAK AS HENK ")
            StrSQL.AppendLine(" LEFT JOIN D08_SYUKKA AS SYUKKA ON ")
            StrSQL.AppendLine("  SYUKKA.SYUKKA_DATA_NO = HENK.SYUKKA_DATA_NO AND SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            ' Tests on the left-joined shipment columns exclude returns that have no matching
            ' shipment.
            StrSQL.AppendLine(" (SYUKKA.HAIT_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" SYUKKA.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine("  HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")


            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "Henk") < 0 Then
                PO_ErrMsg = "返却データの読み込みに失敗しました"
                Exit Try
            Else
                m_dtHenk = m_ds.Tables.Item("Henk")
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads inspection lines whose return date lies between gunyZAIKO_KAISI_YMD and KikanTo, with
    ''' HENK_SUR, MESSON_SUR, ZENSON_SUR and SEIBI_SUMI_SUR. KENSYU_YMD and SEIBI_YMD are the
    ''' inspection date, or, when it is empty and maintenance display is on, the return date plus
    ''' SEIBI_NISSU.
    ''' </summary>
    Public Function Get_Kensyu(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" IsNull(D53.SOUKO_CD, '') AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" IsNull(D54.HIN_CD, '') AS HIN_CD ")
            StrSQL.AppendLine(" , IsNull(D53.HENK_YMD, '') AS HENK_YMD ")
            StrSQL.AppendLine(" , IsNull(D54.SUR, 0) AS HENK_SUR ")

            ' Example: return on day 5, no inspection date and SEIBI_NISSU 2 give day 7 for both
            ' dates.
            If MDL_LG07_Main.m_Joken.Hyoji_SeibiChu Then
                StrSQL.AppendLine(" ,")
                StrSQL.AppendLine(" CASE WHEN D53.KENSYU_YMD ='' THEN ")
                StrSQL.AppendLine("   CONVERT(varchar, DATEADD( day, IsNull(HN.SEIBI_NISSU, 0), CONVERT(datetime, D53.HENK_YMD, 112)), 112)   ")
                StrSQL.AppendLine(" ELSE ")
                StrSQL.AppendLine("   D53.KENSYU_YMD ")
                StrSQL.AppendLine(" END AS KENSYU_YMD ")
            Else
                ' With maintenance display off, KENSYU_YMD is taken as stored, even when empty,
                ' and SEIBI_YMD below is simply the return date.
                StrSQL.AppendLine(" , IsNull(D53.KENSYU_YMD, '') AS KENSYU_YMD ")
            End If
            StrSQL.AppendLine(" , IsNull(D54.MESSON_SUR, 0) AS MESSON_SUR ")
            StrSQL.AppendLine(" , IsNull(D54.ZENSON_SUR, 0) AS ZENSON_SUR ")
            If MDL_LG07_Main.m_Joken.Hyoji_SeibiChu Then
                StrSQL.AppendLine(" ,")
                StrSQL.AppendLine(" CASE WHEN D53.KENSYU_YMD ='' THEN ")
                StrSQL.AppendLine("   CONVERT(varchar, DATEADD( day, IsNull(HN.SEIBI_NISSU, 0), CONVERT(datetime, D53.HENK_YMD, 112)), 112)   ")
                StrSQL.AppendLine(" ELSE ")
                StrSQL.AppendLine("   D53.KENSYU_YMD ")
                StrSQL.AppendLine(" END AS SEIBI_YMD ")
            Else
                StrSQL.AppendLine(" , IsNull(D53.HENK_YMD, '') AS SEIBI_YMD ")
            End If
            StrSQL.AppendLine(" , IsNull(D54.SEIBI_SUMI_SUR, 0) AS SEIBI_SUMI_SUR ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine(" D54_KENSYU_BD AS D54 ")
            StrSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            StrSQL.AppendLine("  D53.KENSYU_DATA_NO = D54.KENSYU_DATA_NO AND D53.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = D54.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" (D53.HENK_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            StrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' <= D53.HENK_YMD AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" D54.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            ' Tests SoukoCd.Count, which is non-zero exactly when GetData has put codes into
            ' SoukoCdSql.
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine("  D53.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine("  HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" D54.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "Kensyu") < 0 Then
                PO_ErrMsg = "検収データの読み込みに失敗しました"
                Exit Try
            Else
                m_dtKensyu = m_ds.Tables.Item("Kensyu")
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads maintenance completions within the period. SOUKO_CD is the warehouse of the inspection
    ''' the completion belongs to, and CHOBO_IDOU_SUR carries the quantity when the completion was
    ''' booked to another warehouse; MakeItiranSurArr adds SUR to seibiIn and CHOBO_IDOU_SUR to
    ''' out_SeiEndChobo.
    ''' </summary>
    Public Function Get_SeibiKanryo(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(" H.SEIBI_NO, ")
            StrSQL.AppendLine(" H.SEIBI_YMD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" KH.SOUKO_CD AS SOUKO_CD, ")
                StrSQL.AppendLine(" H.SOUKO_CD AS NYUKO_SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" B.HIN_CD, ")
            StrSQL.AppendLine(" B.SUR, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' Example: inspected in warehouse A and completed into B with SUR 4 gives
                ' CHOBO_IDOU_SUR 4 on A's grid; completed into A gives 0.
                StrSQL.AppendLine(" CASE WHEN KH.SOUKO_CD = H.SOUKO_CD THEN ")
                StrSQL.AppendLine("   0  ")
                StrSQL.AppendLine(" ELSE ")
                StrSQL.AppendLine("   B.SUR ")
                StrSQL.AppendLine(" END AS CHOBO_IDOU_SUR, ")
            Else
                ' Without warehouse selection all warehouses are summed, so a move between them is
                ' recorded as 0.
                StrSQL.AppendLine(" 0 AS CHOBO_IDOU_SUR, ")
            End If
            StrSQL.AppendLine(" '' AS SIRSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D55_SEIBI_HD AS H ")
            StrSQL.AppendLine(" LEFT JOIN D56_SEIBI_BD AS B ON ")
            StrSQL.AppendLine("  B.SEIBI_DATA_NO = H.SEIBI_DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS KH ON ")
            StrSQL.AppendLine("  KH.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND KH.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= H.SEIBI_YMD AND H.SEIBI_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' Filtered by the inspecting warehouse, matching the SOUKO_CD chosen above.
                StrSQL.AppendLine("  KH.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("ORDER BY H.SEIBI_YMD ASC, H.SEIBI_NO ASC ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "SeibiKanryo") < 0 Then
                PO_ErrMsg = "整備完了データの読み込みに失敗しました"
                Exit Try
            Else
                m_dtSeibiKanryo = m_ds.Tables.Item("SeibiKanryo")
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' 整備完了帳簿用。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get_SeibiKanryo_Cyobo(ByRef PO_ErrMsg As String) As Integer

        ' Receiving-side counterpart of Get_SeibiKanryo: SOUKO_CD is the completion's own
        ' warehouse and SUR is the quantity only when it differs from the inspection's warehouse,
        ' so on B's grid a move from A appears as in_SeiEndChobo. It also skips completions before
        ' gunyZAIKO_KAISI_YMD.
        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(" H.SEIBI_NO, ")
            StrSQL.AppendLine(" H.SEIBI_YMD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" H.SOUKO_CD AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" B.HIN_CD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" CASE WHEN KH.SOUKO_CD = H.SOUKO_CD THEN ")
                StrSQL.AppendLine("   0  ")
                StrSQL.AppendLine(" ELSE ")
                StrSQL.AppendLine("   B.SUR ")
                StrSQL.AppendLine(" END AS SUR, ")
            Else
                ' All zero without warehouse selection, since moves are not split out when every
                ' warehouse is summed.
                StrSQL.AppendLine(" 0 AS SUR, ")
            End If
            StrSQL.AppendLine(" '' AS SIRSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D55_SEIBI_HD AS H ")
            StrSQL.AppendLine(" LEFT JOIN D56_SEIBI_BD AS B ON ")
            StrSQL.AppendLine("  B.SEIBI_DATA_NO = H.SEIBI_DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS KH ON ")
            StrSQL.AppendLine("  KH.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND KH.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= H.SEIBI_YMD AND H.SEIBI_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            StrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' <= H.SEIBI_YMD AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' Filtered by the completion's warehouse, the receiving side.
                StrSQL.AppendLine("  H.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("ORDER BY H.SEIBI_YMD ASC, H.SEIBI_NO ASC ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "SeibiKanryo_Cyobo") < 0 Then
                PO_ErrMsg = "整備完了データ(帳簿移動)の読み込みに失敗しました"
                Exit Try
            Else
                m_dtSeibiKanryo_Cyobo = m_ds.Tables.Item("SeibiKanryo_Cyobo")
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    Private Function getKikanIdx(ByVal PI_ymd As String) As Integer

    End Function

    ''' <summary>
    ''' Builds the grid table for one warehouse, or for all when PI_SoukoCd is empty. For each
    ''' product in m_dtHinMst it fills the day buckets, the opening column and the rows 出庫, 入庫, 整備中,
    ''' 貸出中 and 予定, then adds the rows when the exclusion flags allow. The table joins
    ''' m_dtYoteiItiran only when it has rows.
    ''' </summary>
    Public Function MakeYotei_Itiran(ByVal PI_SoukoCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim RetBln As Integer = -255

        ' Set per product when any day has a non-zero outflow or inflow; read by the exclusion
        ' tests.
        Dim bflgHinDataExsist As Boolean = False

        ' One bucket per day, reused for every product after being reset.
        Dim ArrKikanSur(m_kikanList.Count - 1) As typKikanSur
        ' Opening values before the first day, rebuilt for each product.
        Dim SurZen As New typKikanSur

        Try

            PO_ErrMsg = ""

            ' Resets the progress bar with the stock-row count as its maximum; CountUp(1) below
            ' advances it per product added.
            MDL_LG07_Main.m_frmSyori.SetBarValue(m_dtEigyoZai.Rows.Count, 0, 0)


            Dim ToDate As Date = m_kikanList(0).dateYmd.AddDays(-1)
            Dim ToYmd As String = ToDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Dim drToukiZen As DataRow
            Dim dtToukiZen As New DataTable
            ' Creates the fixed columns and one Decimal column per day named by DateKey.
            If AddColumn_Itiran(dtToukiZen, PO_ErrMsg) < 0 Then

                Exit Try
            End If


            Dim where_SoukKo As String = ""
            If PI_SoukoCd <> "" Then
                where_SoukKo = " AND SOUKO_CD = '" & PI_SoukoCd & "' "
            End If

            ' Products come from the master, so a product with stock but not active in the master
            ' gets no rows.
            For cntHin As Integer = 0 To m_dtHinMst.Rows.Count - 1

                Dim strHinCd As String
                strHinCd = CStr(m_dtHinMst.Rows(cntHin)("HIN_CD")).Trim
                Dim intSeibiNissuu As Integer = CInt(m_dtHinMst.Rows(cntHin)("SEIBI_NISSU"))

                Dim drZaiko As DataRow = Nothing

                ' With a warehouse, the stock row must match both product and warehouse; without
                ' one, stock totals are per product only.
                If PI_SoukoCd <> "" Then
                    Dim drZaikoArr As DataRow() = m_dtEigyoZai.Select("HIN_CD = '" & strHinCd & "' AND SOUKO_CD = '" & ToSqlText(PI_SoukoCd) & "'", "")
                    If drZaikoArr.Length > 0 Then
                        ' Only the first match is used; with warehouse grouping there is one row
                        ' per product and warehouse.
                        drZaiko = drZaikoArr(0)
                    End If
                Else
                    Dim drZaikoArr As DataRow() = m_dtEigyoZai.Select("HIN_CD = '" & strHinCd & "'", "")
                    If drZaikoArr.Length > 0 Then
                        drZaiko = drZaikoArr(0)
                    End If
                End If

                ' No stock row: a detached blank row is made with empty strings and zeros so SUR
                ' and MI_SEIBI_SUR read as 0 later; it is never added to m_dtEigyoZai.
                If drZaiko Is Nothing Then

                    drZaiko = m_dtEigyoZai.NewRow

                    For i As Integer = 0 To m_dtEigyoZai.Columns.Count - 1
                        Select Case m_dtEigyoZai.Columns(i).DataType.Name
                            Case "String"
                                drZaiko.Item(i) = ""
                            Case "Decimal", "Int32"
                                drZaiko.Item(i) = 0
                            Case Else

                        End Select
                    Next
                End If

                ' Reset for each product before the day loop can set it.
                bflgHinDataExsist = False

                'Array用初期化
                For i As Integer = 0 To ArrKikanSur.Length - 1
                    ' Clears every bucket and restores its DateKey, since MakeItiranSurArr only
                    ' adds to these values.
                    ArrKikanSur(i).Initialize()
                    ArrKikanSur(i).DateKey = m_kikanList(i).DateKey
                Next

                ' Day buckets first, then the opening backlog; SetDataRow_Zen needs SurZen's
                ' backlog fields already set.
                If MakeItiranSurArr(PI_SoukoCd, strHinCd, ArrKikanSur, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                'トータル前日
                SurZen.Initialize()
                ' Fills SurZen.out_JyuZanRent and out_JyuZanSale; the other opening values come
                ' from SetDataRow_Zen.
                If MakeItiranSurZen(PI_SoukoCd, strHinCd, SurZen, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                '１行全てを格納
                Dim drOut, drIn, drSeibiChu, drKasiChu, drKasiKano As DataRow
                ' Rows take the table's schema but stay detached until the exclusion tests pass.
                drOut = dtToukiZen.NewRow
                drIn = dtToukiZen.NewRow
                drSeibiChu = dtToukiZen.NewRow
                drKasiChu = dtToukiZen.NewRow
                drKasiKano = dtToukiZen.NewRow

                ' This order, outflow, inflow, maintenance, lent and available, is what
                ' SetDataRow_Zen relies on when it writes PO_drArr(0) to (4).
                Dim drList As DataRow() = {drOut, drIn, drSeibiChu, drKasiChu, drKasiKano}

                ' Zero-fills every Decimal column so days without movement show 0 rather than
                ' DBNull.
                For i As Integer = 0 To dtToukiZen.Columns.Count - 1
                    Select Case dtToukiZen.Columns(i).DataType.Name
                        Case "String"
                            drOut.Item(i) = ""
                            drIn.Item(i) = ""
                            drSeibiChu.Item(i) = ""
                            drKasiChu.Item(i) = ""
                            drKasiKano.Item(i) = ""
                        Case "Decimal", "Int32"
                            drOut.Item(i) = 0
                            drIn.Item(i) = 0
                            drSeibiChu.Item(i) = 0
                            drKasiChu.Item(i) = 0
                            drKasiKano.Item(i) = 0
                        Case Else

                    End Select
                Next

                drOut.Item("SOUKO_CD") = PI_SoukoCd : drIn.Item("SOUKO_CD") = PI_SoukoCd : drSeibiChu.Item("SOUKO_CD") = PI_SoukoCd : drKasiKano.Item("SOUKO_CD") = PI_SoukoCd : drKasiChu.Item("SOUKO_CD") = PI_SoukoCd
                drOut.Item("HIN_CD") = strHinCd : drIn.Item("HIN_CD") = strHinCd : drSeibiChu.Item("HIN_CD") = strHinCd : drKasiKano.Item("HIN_CD") = strHinCd : drKasiChu.Item("HIN_CD") = strHinCd
                ' Only the 出庫 row carries the product name, so the five rows read as one block.
                drOut.Item("HIN_NM") = CStr(m_dtHinMst.Rows(cntHin)("HIN_NM")).Trim : drIn.Item("HIN_NM") = "" : drSeibiChu.Item("HIN_NM") = "" : drKasiKano.Item("HIN_NM") = "" : drKasiChu.Item("HIN_NM") = ""
                drOut.Item("InOut") = "出庫" : drIn.Item("InOut") = "入庫" : drSeibiChu.Item("InOut") = "整備中" : drKasiChu.Item("InOut") = "貸出中" : drKasiKano.Item("InOut") = "予定"


                '===================================================================================
                '期間ごと
                '===================================================================================

                If SetDataRow_Zen(PI_SoukoCd, strHinCd, drZaiko, SurZen, drList, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' SetDataRow_Zen, called just above, has written the Zan column and SurZen's yot_
                ' opening values that day 0 builds on.
                For cntDate As Integer = 0 To m_kikanList.Count - 1

                    Dim strYmd As String
                    strYmd = m_kikanList(cntDate).DateKey


                    ' Day outflow; example: rental backlog 1, sale backlog 2 and rental shipped 3
                    ' with nothing else give 6. out_SyukkaSale is collected but not added here.
                    ArrKikanSur(cntDate).yot_Out = ArrKikanSur(cntDate).out_JyuZanRent + ArrKikanSur(cntDate).out_JyuZanSale + ArrKikanSur(cntDate).out_SyukkaRent + ArrKikanSur(cntDate).out_Hanbai + ArrKikanSur(cntDate).out_Syukko + ArrKikanSur(cntDate).out_Messon + ArrKikanSur(cntDate).out_SeiEndChobo
                    drOut.Item(strYmd) = ArrKikanSur(cntDate).yot_Out

                    ' Day inflow from scheduled returns of backlog and shipments, inspected
                    ' returns, other receipts and warehouse moves in.
                    ArrKikanSur(cntDate).ForecastIn = ArrKikanSur(cntDate).InOrder + ArrKikanSur(cntDate).InShipment + ArrKikanSur(cntDate).in_Henk + ArrKikanSur(cntDate).in_Sonota + ArrKikanSur(cntDate).in_SeiEndChobo
                    drIn.Item(strYmd) = ArrKikanSur(cntDate).ForecastIn


                    '★　整備中の数計算
                    '整備中の数　＝　前日までの整備中の数　＋　この日に新たに入った整備中の数　―　この日に整備完了した数
                    If cntDate = 0 Then
                        ' Example: 5 under maintenance at the opening, 3 entering and 2 finishing
                        ' this day give 6.
                        ArrKikanSur(cntDate).yot_SeibiChu = SurZen.yot_SeibiChu + ArrKikanSur(cntDate).seibiOut - ArrKikanSur(cntDate).seibiIn
                    Else
                        ArrKikanSur(cntDate).yot_SeibiChu = ArrKikanSur(cntDate - 1).yot_SeibiChu + ArrKikanSur(cntDate).seibiOut - ArrKikanSur(cntDate).seibiIn
                    End If

                    drSeibiChu.Item(strYmd) = ArrKikanSur(cntDate).yot_SeibiChu
                    ' Quantity due back this day; on day 0 the inspected returns in in_Henk are
                    ' not part of it, from day 1 on they are.
                    Dim syukko As Decimal = 0
                    If cntDate = 0 Then
                        syukko = ArrKikanSur(cntDate).InOrder + ArrKikanSur(cntDate).InShipment
                    Else
                        syukko = ArrKikanSur(cntDate).InOrder + ArrKikanSur(cntDate).InShipment + ArrKikanSur(cntDate).in_Henk
                    End If
                    '★　貸出中の数＝前日までの貸出中の数＋本日の受注残（レンタル）＋　本日の出荷（レンタル）　－　本日の返却（本日の出荷（レンタル）分）　－　この日に整備完了した数 
                    '   　　　　　初日のときは、SurZen.out_JyuZanRent, SurZen.out_SyukkaRentも含む
                    If cntDate = 0 Then
                        ' Day 0 starts from the opening lent quantity plus the opening rental
                        ' backlog and also subtracts moves out; example: backlog 2, lent 10, new
                        ' backlog 1, shipped 3, due back 4 and no moves give 12.
                        ArrKikanSur(cntDate).yot_KasiChu = SurZen.out_JyuZanRent + SurZen.yot_KasiChu + (ArrKikanSur(cntDate).out_JyuZanRent + ArrKikanSur(cntDate).out_SyukkaRent) - syukko - ArrKikanSur(cntDate).out_SeiEndChobo
                    Else
                        ' Later days add new rental backlog and shipments and subtract what is due
                        ' back, without the move term.
                        ArrKikanSur(cntDate).yot_KasiChu = ArrKikanSur(cntDate - 1).yot_KasiChu + ArrKikanSur(cntDate).out_JyuZanRent + ArrKikanSur(cntDate).out_SyukkaRent - syukko
                    End If
                    drKasiChu.Item(strYmd) = ArrKikanSur(cntDate).yot_KasiChu

                    '予定在庫の数計算
                    '予定数　＝　前日までの予定数　－　本日の出庫-本日の入庫　＋　本日の整備完了数
                    If cntDate = 0 Then
                        ' Example: opening 20, outflow 5, inflow 3, 2 finishing maintenance and 3
                        ' entering it give 17.
                        ArrKikanSur(cntDate).yot_KasiKano = SurZen.yot_KasiKano - ArrKikanSur(cntDate).yot_Out + ArrKikanSur(cntDate).ForecastIn + ArrKikanSur(cntDate).seibiIn - ArrKikanSur(cntDate).seibiOut
                    Else
                        ' Same formula, carried from the previous day's value.
                        ArrKikanSur(cntDate).yot_KasiKano = ArrKikanSur(cntDate - 1).yot_KasiKano - ArrKikanSur(cntDate).yot_Out + ArrKikanSur(cntDate).ForecastIn + ArrKikanSur(cntDate).seibiIn - ArrKikanSur(cntDate).seibiOut
                    End If
                    drKasiKano.Item(strYmd) = ArrKikanSur(cntDate).yot_KasiKano

                    If bflgHinDataExsist = False Then
                        ' Only movement inside the period counts here; opening values do not.
                        If ArrKikanSur(cntDate).yot_Out <> 0 OrElse ArrKikanSur(cntDate).ForecastIn <> 0 Then
                            bflgHinDataExsist = True
                        End If
                    End If

                Next

                ' With Jogai_Hassei0 on, products without movement are skipped.
                If Not MDL_LG07_Main.m_Joken.Jogai_Hassei0 OrElse bflgHinDataExsist Then

                    ' With Jogai_All0 on, a product is skipped only if it also has zero stock
                    ' before the period and zero opening lent quantity; opening backlog and
                    ' MI_SEIBI_SUR are not tested.
                    If Not MDL_LG07_Main.m_Joken.Jogai_All0 OrElse (bflgHinDataExsist OrElse CDec(drZaiko.Item("SUR")) <> 0 OrElse SurZen.yot_KasiChu <> 0) Then

                        dtToukiZen.Rows.Add(drOut)
                        dtToukiZen.Rows.Add(drIn)
                        ' The 整備中 row is added only with maintenance display on; its values are
                        ' computed either way.
                        If MDL_LG07_Main.m_Joken.Hyoji_SeibiChu Then
                            dtToukiZen.Rows.Add(drSeibiChu)
                        End If
                        dtToukiZen.Rows.Add(drKasiChu)
                        dtToukiZen.Rows.Add(drKasiKano)

                        ' The cancel check and progress step run only for products whose rows were
                        ' added.
                        System.Windows.Forms.Application.DoEvents()
                        If MDL_LG07_Main.m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                        MDL_LG07_Main.m_frmSyori.CountUp(1)

                    End If

                End If

            Next

            ' Warehouses with no surviving rows get no table, so m_dtYoteiItiran can hold fewer
            ' tables than SoukoCd has codes.
            If dtToukiZen.Rows.Count > 0 Then
                FK02_Search_Souko(PI_SoukoCd, False, FK02.FK02Siyokbn.SiyoAll, True)

                ' The table is named after FK02.gusrFK02_Souko.SOUKO_RM as it stands
                ' after the FK02_Search_Souko call for this warehouse code.
                dtToukiZen.TableName = FK02.gusrFK02_Souko.SOUKO_RM
                ' Added in the order the warehouses are processed, which follows SoukoCd.
                m_dtYoteiItiran.Add(dtToukiZen)
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln
    End Function

    ''' <summary>
    ''' Day index of a yyyyMMdd string relative to dateKikanFr: 0 for the first day, negative before
    ''' it, m_kikanList.Count or more after the end; example: the period's third day gives 2.
    ''' Callers check the range and drop indices outside the array.
    ''' </summary>
    Public Function RetKikanIdx(ByVal PI_toYmd As String) As Long
        Return DateDiff(DateInterval.Day, MDL_LG07_Main.m_Joken.dateKikanFr, Com06.Com06_ToDate(PI_toYmd, Com06.DATESTR_TYPE.YMD))
    End Function

    ''' <summary>
    ''' Adds each loaded table's quantities for one product, and warehouse when given, into the day
    ''' slots of PO_kikanSur, placing each row by one of its date columns through RetKikanIdx and
    ''' skipping dates outside the period. The caller must reset the slots first, since every step
    ''' only adds.
    ''' </summary>
    Public Function MakeItiranSurArr(ByVal PI_SoukoCd As String,
                                     ByVal PI_HinCd As String,
                                     ByRef PO_kikanSur() As typKikanSur,
                                     ByRef PO_ErrMsg As String) As Integer

        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            Dim drArr As DataRow()

            ' The SOUKO_CD test is added only when a warehouse is given, which is also the only
            ' case where the loaded tables have that column; DataTable.Select fails on a missing
            ' column.
            Dim where_SoukKo As String = ""
            If PI_SoukoCd <> "" Then
                where_SoukKo = " AND SOUKO_CD = '" & ToSqlText(PI_SoukoCd) & "' "
            End If
            '-------------------
            'レンタルのみ
            drArr = m_dtJyuZan.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " AND HIN_SYU_BNR >= 101", "HAIT_YMD ASC")
            ' Rental backlog, category 101 and above, counted on its ship day.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HAIT_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).out_JyuZanRent += drArr(jADD)("SUR")
                End If
            Next
            '-------------------
            drArr = m_dtJyuZan.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " AND HIN_SYU_BNR < 91", "HAIT_YMD ASC")
            ' Sale backlog uses categories below 91; categories 91 to 100 fall in neither backlog
            ' bucket.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HAIT_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).out_JyuZanSale += drArr(jADD)("SUR")
                End If
            Next
            '-------------------

            'レンタルのみ
            drArr = m_dtSyukka.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " AND HIN_SYU_BNR >= 101", "HAIT_YMD ASC")
            ' Rental shipments counted on their ship day.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HAIT_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).out_SyukkaRent += drArr(jADD)("SUR")
                End If
            Next
            '-------------------
            drArr = m_dtSyukka.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " AND HIN_SYU_BNR < 91", "HAIT_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HAIT_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).out_SyukkaSale += drArr(jADD)("SUR")
                End If
            Next
            '-------------------
            drArr = m_dtHanbai.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "HAIT_YMD ASC")
            ' Sales counted on their ship day; rows after the period fall out by index.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HAIT_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).out_Hanbai += drArr(jADD)("SUR")
                End If
            Next

            '-------------------
            drArr = m_dtJyuZan.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "HENK_YMD ASC")
            ' Backlog of any category counted as inflow on its return date.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HENK_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).InOrder += drArr(jADD)("SUR")
                End If
            Next
            '-------------------
            drArr = m_dtSyukka.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "HENK_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HENK_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Only the part still out comes back: SUR minus LAST_HEN_SUR; example: 10
                    ' shipped and 4 already returned give 6 on the return date chosen by the
                    ' query.
                    PO_kikanSur(idx).InShipment += drArr(jADD)("SUR") - drArr(jADD)("LAST_HEN_SUR")
                End If
            Next
            '-------------------
            drArr = m_dtKensyu.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "HENK_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HENK_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Inspections count their returned quantity as inflow on the return date.
                    PO_kikanSur(idx).in_Henk += drArr(jADD)("HENK_SUR")
                End If
            Next
            '---
            '受渡
            drArr = m_dtKensyu.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "KENSYU_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("KENSYU_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' MESSON_SUR and ZENSON_SUR together count as outflow on the inspection date.
                    PO_kikanSur(idx).out_Messon += drArr(jADD)("MESSON_SUR") + drArr(jADD)("ZENSON_SUR")
                End If
            Next

            '-------------------
            drArr = m_dtSonota.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "DEN_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("DEN_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Every row of the shared sonota table, whatever its SONOTA_DATA_SYU, adds to
                    ' in_Sonota on DEN_YMD; order balances already have received quantities
                    ' removed.
                    PO_kikanSur(idx).in_Sonota += drArr(jADD)("SUR")
                End If
            Next
            '-------------------
            drArr = m_dtSyukko.Select("HIN_CD = '" & PI_HinCd & "'" & where_SoukKo & " ", "DEN_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("DEN_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Dispatches counted as outflow on their slip date.
                    PO_kikanSur(idx).out_Syukko += drArr(jADD)("SUR")
                End If
            Next
            '
            '★出荷
            '受注の予定日（要は受注残の予定日）でカウントする
            drArr = m_dtJyuZan.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "HENK_YMD ASC")
            ' Backlog enters maintenance on its return date here and leaves on SEIBI_YMD below;
            ' with maintenance display off the two dates are equal and cancel out.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx1 As Integer = RetKikanIdx(drArr(jADD)("HENK_YMD"))
                If idx1 >= 0 AndAlso idx1 < PO_kikanSur.Length Then
                    PO_kikanSur(idx1).seibiOut += drArr(jADD)("SUR")
                End If
            Next
            '-------------------
            '★検収
            drArr = m_dtJyuZan.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "SEIBI_YMD ASC")
            ' Backlog leaves maintenance on SEIBI_YMD with its full SUR.
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("SEIBI_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).seibiIn += drArr(jADD)("SUR")
                End If
            Next


            '-------------------
            '★出荷
            drArr = m_dtSyukka.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "HENK_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HENK_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Outstanding shipment quantity enters maintenance on its return date and
                    ' leaves on SEIBI_YMD, return date plus SEIBI_NISSU.
                    PO_kikanSur(idx).seibiOut += drArr(jADD)("SUR") - drArr(jADD)("LAST_HEN_SUR")
                End If
            Next
            '-------------------
            '★検収
            drArr = m_dtSyukka.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "SEIBI_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("SEIBI_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).seibiIn += drArr(jADD)("SUR") - drArr(jADD)("LAST_HEN_SUR")
                End If
            Next
            '-------------------
            '★検収の整備完了
            drArr = m_dtKensyu.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "HENK_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("HENK_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Inspected returns enter maintenance on the return date.
                    PO_kikanSur(idx).seibiOut += drArr(jADD)("HENK_SUR")
                End If
            Next
            '-------------------
            '★検収の整備完了
            drArr = m_dtKensyu.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "SEIBI_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("SEIBI_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' They leave on SEIBI_YMD as serviced plus MESSON_SUR plus ZENSON_SUR;
                    ' example: 5 returned with 3 serviced and 1 of each other kind nets 0 under
                    ' maintenance.
                    PO_kikanSur(idx).seibiIn += drArr(jADD)("SEIBI_SUMI_SUR") + drArr(jADD)("MESSON_SUR") + drArr(jADD)("ZENSON_SUR")
                End If
            Next
            '-------------------
            '★整備完了
            drArr = m_dtSeibiKanryo.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "SEIBI_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("SEIBI_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Completions recorded in the period also leave maintenance.
                    PO_kikanSur(idx).seibiIn += drArr(jADD)("SUR")
                End If
            Next


            '-------------------
            '帳簿移動
            For jADD As Integer = 0 To drArr.Length - 1
                ' This loop reuses drArr from the completion selection just above; a new Select
                ' between the two would change what it reads.
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("SEIBI_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    PO_kikanSur(idx).out_SeiEndChobo += drArr(jADD)("CHOBO_IDOU_SUR")
                End If
            Next

            '-------------------
            '★整備完了
            drArr = m_dtSeibiKanryo_Cyobo.Select("HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & " ", "SEIBI_YMD ASC")
            For jADD As Integer = 0 To drArr.Length - 1
                Dim idx As Integer = RetKikanIdx(drArr(jADD)("SEIBI_YMD"))
                If idx >= 0 AndAlso idx < PO_kikanSur.Length Then
                    ' Receiving side of warehouse moves, counted as inflow.
                    PO_kikanSur(idx).in_SeiEndChobo += drArr(jADD)("SUR")
                End If
            Next

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Computes the opening backlog for one product: rental backlog shipped by the day before the
    ''' period and not returning before the first day, and sale backlog shipped by the day before.
    ''' The other SurZen fields are left for SetDataRow_Zen.
    ''' </summary>
    Public Function MakeItiranSurZen(ByVal PI_SoukoCd As String,
                                     ByVal PI_HinCd As String,
                                     ByRef PO_SurZen As typKikanSur,
                                     ByRef PO_ErrMsg As String) As Integer
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            'レンタルのみで計算
            Dim ToDate As Date = m_kikanList(0).dateYmd.AddDays(-1)
            Dim ToYmd As String = ToDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '10/1の時 10/1 の出荷（レンタル）は10/1より後のSubtotalで加算スタートする
            '10/1の時 10/1 の返却は計算に含める　→その分は　HENK_YMD 〜　SubTotalの前日（9/30）でHenk_YMD ASCでスタートする
            Dim where_SoukKo As String = ""
            If PI_SoukoCd <> "" Then
                where_SoukKo = " AND SOUKO_CD = '" & ToSqlText(PI_SoukoCd) & "' "
            End If

            Dim subTotal As Object

            ' Example: rental lines of 2 and 3 shipping before the period with empty return dates
            ' give 5.
            subTotal = m_dtJyuZan.Compute("SUM(SUR)", "HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & "AND HIN_SYU_BNR >= 101" & "AND ( HENK_YMD = '' OR HENK_YMD >= '" & m_kikanList(0).DateKey & "' ) AND HAIT_YMD <= '" & ToYmd & "'")
            ' Compute returns DBNull when no row matches, which becomes 0.
            PO_SurZen.out_JyuZanRent = If(IsDBNull(subTotal), 0, subTotal)

            ' Sale backlog has no return-date test.
            subTotal = m_dtJyuZan.Compute("SUM(SUR)", "HIN_CD = '" & PI_HinCd & "' " & where_SoukKo & "AND HIN_SYU_BNR < 91" & "AND HAIT_YMD <= '" & ToYmd & "'")
            PO_SurZen.out_JyuZanSale = If(IsDBNull(subTotal), 0, subTotal)


            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln
    End Function


    ''' <summary>
    ''' Writes the Zan opening column of the five detached rows and fills SurZen's yot_ fields,
    ''' which MakeYotei_Itiran uses as day 0's previous values. PO_drArr must be in the order
    ''' outflow, inflow, maintenance, lent, available, and PI_drZaikoRow must have SUR and
    ''' MI_SEIBI_SUR.
    ''' </summary>
    Public Function SetDataRow_Zen(ByVal PI_SoukoCd As String,
                                   ByVal PI_HinCd As String,
                                   ByVal PI_drZaikoRow As DataRow,
                                   ByRef PO_SurZen As typKikanSur,
                                   ByRef PO_drArr() As DataRow,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim RetBln As Integer = -255


        Try

            PO_ErrMsg = ""

            Dim where_SoukKo As String = ""
            If PI_SoukoCd <> "" Then
                where_SoukKo = " AND SOUKO_CD = '" & ToSqlText(PI_SoukoCd) & "' "
            End If

            '出荷のみで計算
            Dim ToDate As Date = m_kikanList(0).dateYmd.AddDays(-1)
            Dim ToYmd As String = ToDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Dim subTotal As Object
            Dim dcmEigyoZaiko As Decimal
            Dim MiSeibiSur As Decimal
            Dim aryDr As DataRow()

            '受注残の前は無し
            PO_SurZen.yot_Out = PO_SurZen.out_JyuZanRent + PO_SurZen.out_JyuZanSale
            ' Opening outflow is the backlog found by MakeItiranSurZen; the 入庫 row opens at 0.
            PO_drArr(0).Item("Zan") = PO_SurZen.yot_Out
            PO_drArr(1).Item("Zan") = 0

            '未整備数
            MiSeibiSur = CDec(PI_drZaikoRow.Item("MI_SEIBI_SUR"))
            ' Opening maintenance quantity is MI_SEIBI_SUR from the stock row, 0 for a blank row.
            PO_SurZen.yot_SeibiChu = MiSeibiSur
            PO_drArr(2).Item("Zan") = PO_SurZen.yot_SeibiChu

            '貸出中 SubTotal前日（出荷）
            subTotal = m_dtSyukka.Compute("SUM(SUR)", "HIN_CD = '" & PI_HinCd & "' AND HAIT_YMD <= '" & ToYmd & "'" & where_SoukKo & "")
            ' Starts from everything shipped up to the day before the period for this product and
            ' warehouse.
            PO_SurZen.yot_KasiChu = If(IsDBNull(subTotal), 0, subTotal)

            ' Every return on each of those shipments is then subtracted, matched by order number
            ' and line sequence whatever the return's date or warehouse; example: shipments of 10
            ' and 5 with returns of 3 leave 12.
            aryDr = m_dtSyukka.Select("HIN_CD = '" & PI_HinCd & "' AND HAIT_YMD <= '" & ToYmd & "'" & where_SoukKo & "")
            For cntDR As Integer = 0 To aryDr.Length - 1
                Dim aryDrHen As DataRow()

                aryDrHen = m_dtHenk.Select("JDATA_NO = " & CInt(aryDr(cntDR)("JDATA_NO")) & "AND JMEI_SEQ = " & CInt(aryDr(cntDR)("JMEI_SEQ")) & "")

                For cntHen As Integer = 0 To aryDrHen.Length - 1
                    PO_SurZen.yot_KasiChu -= aryDrHen(cntHen)("SUR")
                Next
            Next
            PO_drArr(3).Item("Zan") = PO_SurZen.yot_KasiChu

            '貸出可能数量 SubTotal前日
            dcmEigyoZaiko = CDec(PI_drZaikoRow.Item("SUR"))

            If MDL_LG07_Main.m_Joken.Hyoji_SeibiChu Then
                ' With maintenance display on, available is stock before the period minus opening
                ' backlog; example: stock 30 with backlog 4 and 2 gives 24.
                PO_SurZen.yot_KasiKano = dcmEigyoZaiko - (PO_SurZen.out_JyuZanRent + PO_SurZen.out_JyuZanSale)
                PO_drArr(4).Item("Zan") = PO_SurZen.yot_KasiKano
            Else
                ' With it off, MI_SEIBI_SUR is added as well; example: the same figures with 5
                ' unserviced give 29.
                PO_SurZen.yot_KasiKano = dcmEigyoZaiko - (PO_SurZen.out_JyuZanRent + PO_SurZen.out_JyuZanSale) + PO_SurZen.yot_SeibiChu
                PO_drArr(4).Item("Zan") = PO_SurZen.yot_KasiKano
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Defines the grid schema: four text columns, the Decimal Zan opening column, then one Decimal
    ''' column per day named by its DateKey, in period order.
    ''' </summary>
    Private Function AddColumn_Itiran(ByRef PO_dt As DataTable,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            PO_dt.Columns.Add("SOUKO_CD", GetType(String))
            PO_dt.Columns.Add("HIN_CD", GetType(String))
            PO_dt.Columns.Add("HIN_NM", GetType(String))
            PO_dt.Columns.Add("InOut", GetType(String))

            PO_dt.Columns.Add("Zan", GetType(Decimal))

            For cntDate As Integer = 0 To m_kikanList.Count - 1
                PO_dt.Columns.Add(m_kikanList(cntDate).DateKey, GetType(Decimal))
            Next

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln
    End Function

    ''' <summary>
    ''' Loads open purchase-order quantities due within the period: ordered minus already received
    ''' per order line, for lines not fully received, headers in the SiharaiMisyori state and slip
    ''' types 010 and 020.
    ''' </summary>
    Public Function GetSonota_HtuZan(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            ' Constant source tag, since three queries share the sonota table.
            StrSQL.AppendLine(CInt(sonotaDataSyu.OrderBalance) & " AS SONOTA_DATA_SYU, ")
            StrSQL.AppendLine(" H.HTU_NO AS DEN_NO, ")
            StrSQL.AppendLine(" B.NOUKI_YMD AS DEN_YMD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" IsNull(B.SOUKO_CD, 0) AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" B.HIN_CD, ")
            ' Received sums come from a subquery grouped per order line; example: 10 ordered and 6
            ' received give 4.
            StrSQL.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR, ")
            StrSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D21_HTU_HD AS H ")
            StrSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            StrSQL.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            StrSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN ( ")
            StrSQL.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            StrSQL.AppendLine("  ) AS NYUUKA ON ")
            StrSQL.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= B.NOUKI_YMD AND B.NOUKI_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            StrSQL.AppendLine(" B.NYUUKA_FL <> " & CInt(FKDef.genmNyuukaFl.All) & " AND ")
            StrSQL.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.SiharaiMisyori) & " AND")
            StrSQL.AppendLine(" (B.DENKU_CD = '010' OR ")
            StrSQL.AppendLine("  B.DENKU_CD = '020') AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" B.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Loads into sonota; GetSonota_Sir and GetSonota_Nyuuko pass the same table name.
            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "sonota") < 0 Then
                PO_ErrMsg = "発注残データの読み込みに失敗しました"
                Exit Try
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads purchase lines of slip types 110 and 120 dated within the period and not before
    ''' gunyZAIKO_KAISI_YMD into the shared sonota table.
    ''' </summary>
    Public Function GetSonota_Sir(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(CInt(sonotaDataSyu.Purchase) & " AS SONOTA_DATA_SYU, ")
            StrSQL.AppendLine(" H.DEN_NO, ")
            StrSQL.AppendLine(" H.HAIT_YMD AS DEN_YMD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine(" IsNull(B.SOUKO_CD, 0) AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" B.HIN_CD, ")
            StrSQL.AppendLine(" B.SUR, ")
            StrSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D31_SIR_HD AS H ")
            StrSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            StrSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS HH ON ")
            StrSQL.AppendLine("  B.HDATA_NO = HH.HDATA_NO AND HH.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            StrSQL.AppendLine("  B.HDATA_NO = HB.HDATA_NO AND B.HMEI_SEQ = HB.HMEI_SEQ AND HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            StrSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" (")
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= H.HAIT_YMD AND H.HAIT_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "')")
            StrSQL.AppendLine(" ) AND ")
            StrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' <= H.HAIT_YMD AND ")
            StrSQL.AppendLine(" (B.DENKU_CD = '110' OR ")
            StrSQL.AppendLine("  B.DENKU_CD = '120') AND ")
            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine("  B.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ") AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("ORDER BY H.HAIT_YMD ASC, H.DEN_NO ASC ")


            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "sonota") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Try
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads receipt slips within the period and not before gunyZAIKO_KAISI_YMD, leaving out line
    ''' type 790, into the shared sonota table.
    ''' </summary>
    Public Function GetSonota_Nyuuko(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(CInt(sonotaDataSyu.Receipt) & " AS SONOTA_DATA_SYU, ")
            StrSQL.AppendLine(" H.DEN_NO, ")
            StrSQL.AppendLine(" H.DEN_YMD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' For header type 714 the warehouse comes from the line, otherwise from the
                ' header's NYUSOUKO_CD.
                StrSQL.AppendLine(" CASE WHEN H.DENKU_CD = '714' THEN IsNull(B.SOUKO_CD, 0) ELSE IsNull(H.NYUSOUKO_CD, 0) END AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" B.HIN_CD, ")
            StrSQL.AppendLine(" B.SUR, ")
            StrSQL.AppendLine(" '' AS SIRSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D41_NYUSYU_HD AS H ")
            StrSQL.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS B ON ")
            StrSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= H.DEN_YMD AND H.DEN_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            StrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' <= H.DEN_YMD AND ")

            StrSQL.AppendLine(" (B.DENKU_CD <> '790') AND ")

            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' The warehouse filter follows the same rule as the column above.
                StrSQL.AppendLine("  ((H.DENKU_CD <> '714' AND H.NYUSOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ")) OR (H.DENKU_CD = '714' AND B.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & "))) AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' With warehouses selected, header type 710 counts too; without selection only 711
                ' and 714 with line type 711 count.
                StrSQL.AppendLine(" (H.DENKU_CD = '711' OR H.DENKU_CD = '710' OR (H.DENKU_CD = '714' AND B.DENKU_CD = '711')) AND ")
            Else
                StrSQL.AppendLine(" (H.DENKU_CD = '711' OR (H.DENKU_CD = '714' AND B.DENKU_CD = '711')) AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("ORDER BY H.DEN_YMD ASC, H.DEN_NO ASC ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "sonota") < 0 Then
                PO_ErrMsg = "入庫データの読み込みに失敗しました"
                Exit Try
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' Loads dispatch slips within the period, leaving out line type 790, into the syukko table,
    ''' which GetData reads as m_dtSyukko and MakeItiranSurArr counts as out_Syukko.
    ''' </summary>
    Public Function GetSonota_Syukko(ByRef PO_ErrMsg As String) As Integer

        Dim StrSQL As New System.Text.StringBuilder
        Dim RetBln As Integer = -255

        Try

            PO_ErrMsg = ""

            StrSQL.Length = 0
            StrSQL.AppendLine("SELECT ")
            StrSQL.AppendLine(CInt(sonotaDataSyu.Dispatch) & " AS SONOTA_DATA_SYU, ")
            StrSQL.AppendLine(" H.DEN_NO, ")
            StrSQL.AppendLine(" H.DEN_YMD, ")
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' Warehouse from the line for header type 714, otherwise the header's SYUSOUKO_CD.
                StrSQL.AppendLine(" CASE WHEN H.DENKU_CD = '714' THEN IsNull(B.SOUKO_CD, 0) ELSE IsNull(H.SYUSOUKO_CD, 0) END AS SOUKO_CD, ")
            End If
            StrSQL.AppendLine(" B.HIN_CD, ")
            StrSQL.AppendLine(" B.SUR, ")
            StrSQL.AppendLine(" '' AS SIRSK_RM ")
            StrSQL.AppendLine("FROM ")
            StrSQL.AppendLine("  D41_NYUSYU_HD AS H ")
            StrSQL.AppendLine(" LEFT JOIN D42_NYUSYU_BD AS B ON ")
            StrSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            StrSQL.AppendLine("  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("WHERE ")
            StrSQL.AppendLine(" ('" & MDL_LG07_Main.m_Joken.KikanFr & "' <= H.DEN_YMD AND H.DEN_YMD <= '" & MDL_LG07_Main.m_Joken.KikanTo & "') AND ")
            StrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' <= H.DEN_YMD AND ")

            StrSQL.AppendLine(" (B.DENKU_CD <> '790') AND ")

            If MDL_LG07_Main.m_Joken.ProductCode <> "" Then
                StrSQL.AppendLine(" B.HIN_CD = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductCode) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                StrSQL.AppendLine("  ((H.DENKU_CD <> '714' AND H.SYUSOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & ")) OR (H.DENKU_CD = '714' AND B.SOUKO_CD IN (" & MDL_LG07_Main.m_Joken.SoukoCdSql & "))) AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass1 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD1 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass1) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass2 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD2 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass2) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.ProductClass3 <> "" Then
                StrSQL.AppendLine("  HN.HIN_BNR_CD3 = '" & ToSqlText(MDL_LG07_Main.m_Joken.ProductClass3) & "' AND ")
            End If
            If MDL_LG07_Main.m_Joken.HinNm_Like <> "" Then
                StrSQL.AppendLine(" HN.HIN_NM LIKE N'%" & ToSqlText(MDL_LG07_Main.m_Joken.HinNm_Like) & "%' AND ")
            End If
            If MDL_LG07_Main.m_Joken.SoukoCd.Count <> 0 Then
                ' With warehouses selected, type 710 also counts here by SYUSOUKO_CD, while
                ' GetSonota_Nyuuko counts it by NYUSOUKO_CD; without selection 710 is left out of
                ' both.
                StrSQL.AppendLine(" (H.DENKU_CD = '712' OR H.DENKU_CD = '713' OR H.DENKU_CD = '710' OR (H.DENKU_CD = '714' AND B.DENKU_CD = '712')) AND ")
            Else
                StrSQL.AppendLine(" (H.DENKU_CD = '712' OR H.DENKU_CD = '713' OR (H.DENKU_CD = '714' AND B.DENKU_CD = '712')) AND ")
            End If
            StrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            StrSQL.AppendLine("ORDER BY H.DEN_YMD ASC, H.DEN_NO ASC ")

            If gcnnMain.ExecuteAdapter(StrSQL.ToString, m_ds, "syukko") < 0 Then
                PO_ErrMsg = "出庫データの読み込みに失敗しました"
                Exit Try
            End If

            RetBln = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return RetBln

    End Function

    ''' <summary>
    ''' SQLの文字列リテラル用に単一引用符を二重化する
    ''' </summary>
    Private Function ToSqlText(ByVal value As String) As String
        ' Nothing is passed back unchanged.
        If value Is Nothing Then
            Return value
        End If
        ' Example: A'B becomes A''B, so the value stays inside one SQL string literal.
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 運用情報（HYOJI_SEIBI_CHU)を読む。共通範囲なので直接書く
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()

        ' The error text from the read is not used.
        Dim wrkErrMsg As String = ""

        Try

            Dim wrkVal As String = ""


            ' Reads the HYOJI_SEIBI_CHU setting stored under LG07.
            FK01_GetUnyoInfoOne("LG07", "", "HYOJI_SEIBI_CHU",
                                wrkVal,
                                wrkErrMsg, "", "", "")
            ' Only the text 1 turns maintenance display on; anything else, including an empty
            ' value, turns it off. GetData's queries read this flag, so it has to be set before
            ' GetData runs.
            If wrkVal = "1" Then
                MDL_LG07_Main.m_Joken.Hyoji_SeibiChu = True
            Else
                MDL_LG07_Main.m_Joken.Hyoji_SeibiChu = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 運用情報（HYOJI_SEIBI_CHU）を書く。共通範囲なので直接書く
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()

        ' Error text and exceptions from the write are ignored.
        Dim wrkErrMsg As String = ""

        Try
            ' Stores 1 or 0, the same encoding ReadUnyo_Kyoyu reads back.
            FK01_WriteUnyoInfo("LG07", "", "HYOJI_SEIBI_CHU",
                               If(MDL_LG07_Main.m_Joken.Hyoji_SeibiChu = True, "1", "0"),
                               wrkErrMsg, True, True, "", "", "", "")
        Catch ex As Exception

        End Try

    End Sub

End Module
