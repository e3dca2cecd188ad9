' Builds the data for an inventory movement report, giving per product the opening quantity, the
' period's movements, the closing quantity, a unit price and the closing stock amount. GetData
' runs the MakeSql_Read_* builders through FK01.gcnnMain into named tables of m_dsTmp, all driven
' by MDL_LZ11_Main.m_Joken. It then calls MakeDt_HyojiGroup once for a plain list, or once per
' warehouse or category group. MakeDt_HyojiGroup sums the matching rows into the NowKei slot of
' the module total arrays and prices them with SetDr_Tanka_CalcZanKin. SetDr_Meisai writes each
' row and rolls it into the product, group and grand totals. The helpers share m_dsTmp and those
' arrays, so they only work during a GetData run, which disposes m_dsTmp at the end.
Imports System.Text

Module MDL_LZ11_001
    ''' <summary>
    ''' Running totals, one array per quantity or amount column of a report row, each indexed by
    ''' enmKei. Slot 0 is the product subtotal, 1 the row being built, 2 the group total and 3 the
    ''' grand total. InitSurArr clears one slot across all eight arrays, and SetDr_Meisai reads a
    ''' slot and adds it into the higher ones.
    ''' </summary>
    Dim m_surZanZen(3) As Decimal
    Dim m_surZanKon(3) As Decimal
    Dim m_surUri(3) As Decimal
    Dim m_surMesson(3) As Decimal
    Dim m_surSir(3) As Decimal
    Dim m_surNyu(3) As Decimal
    Dim m_surSyu(3) As Decimal
    Dim m_kinZanKon(3) As Decimal

    Public Enum HidukeSentaku
        DenYmd
        HaitYme
    End Enum

    ''' <summary>
    ''' Product order inside each group. Cd sorts by HIN_CD. Km sorts by HIN_KM first and also makes
    ''' MakeDt_HyojiGroup show HIN_KM in the HIN_CD column, while HIN_CD_HIHYOJI keeps the real
    ''' code.
    ''' </summary>
    Public Enum HinNarabi
        Cd
        Km
    End Enum

    ''' <summary>
    ''' Stock-level filter checked against the M53 limits. WareOnly keeps a product only when its
    ''' closing quantity is below SAITEI_ZAI, and KoeOnly only when it is above SAIDAI_ZAI. NoCheck
    ''' skips both the M53 read and the test.
    ''' </summary>
    Public Enum ZaikoJotai
        WareOnly
        KoeOnly
        NoCheck
    End Enum

    '-------------------------------------------------------------------------------
    Public Structure Joken
        ''' <summary>
        ''' Report conditions, read by every query builder and by MakeDt_HyojiGroup through
        ''' MDL_LZ11_Main.m_Joken. Tyohyo picks the grouping: one list, one table per warehouse, or
        ''' one table per HIN_BNR_CD1 category.
        ''' </summary>
        Dim Tyohyo As TyohyoSyu
        ''' <summary>
        ''' TanpinOn splits each product into one row per KANRI_NO, by joining M57_TANPIN and
        ''' grouping the R31 sums by KANRI_NO. When it is off, every query returns KANRI_NO as '',
        ''' so the KANRI_NO match in the lookups always pairs '' with ''.
        ''' </summary>
        Dim TanpinOn As Boolean
        Dim HinKeiOn As Boolean
        Dim KikanFr As String
        Dim KikanTo As String
        Dim HinCdFr As String
        Dim HinCdTo As String
        Dim BnrCd As String
        Dim SoukoCd As String
        Dim HinJun As MDL_LZ11_001.HinNarabi
        Dim HinKbn1 As String
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String
        ''' <summary>
        ''' Keta holds a digit count as text. When it is non-empty, MakeDt_HyojiGroup merges
        ''' products that share that many leading code characters into one row. GetData clears it
        ''' whenever TanpinOn is set, so the prefix merge only runs without per-KANRI_NO rows.
        ''' </summary>
        Dim Keta As String
        Dim Zaiko As MDL_LZ11_001.ZaikoJotai
        ''' <summary>
        ''' The three Jogai flags are independent exclusions, and every enabled one must pass.
        ''' Hassei0 drops rows with no movement, EndZan0 drops rows whose closing quantity is zero,
        ''' and All0 drops rows where every quantity is zero.
        ''' </summary>
        Dim Jogai_Hassei0 As Boolean
        Dim Jogai_EndZan0 As Boolean
        Dim Jogai_All0 As Boolean
        ''' <summary>
        ''' The four SoukoKbn flags select SOUKO_KBN values 1, 0, 2 and 3 in that order. A kind
        ''' filter is emitted only when at least one flag is off, and none is emitted when all four
        ''' are off.
        ''' </summary>
        Dim SoukoKbn_Jisya As Boolean
        Dim SoukoKbn_ZaikoNotNeed As Boolean
        Dim SoukoKbn_Azuke As Boolean
        Dim SoukoKbn_Azukari As Boolean
        ''' <summary>
        ''' When False, the product master, carry-over, last-purchase, running-total and single-item
        ''' queries keep only products with ZAIKO_YOUHI = 1.
        ''' </summary>
        Dim ZaikoYou_All As Boolean

        ''' <summary>
        ''' Sets the defaults: a plain product list with single-item rows and product subtotals on,
        ''' code order, only the SoukoKbn_Jisya warehouse kind, no stock-level test and no
        ''' exclusions. A Joken that never calls this has Nothing strings and all flags False
        ''' instead.
        ''' </summary>
        Public Sub Initialize()
            Me.Tyohyo = MDL_LZ11_001.TyohyoSyu.Hin
            Me.TanpinOn = True
            Me.HinKeiOn = True
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.HinCdFr = ""
            Me.HinCdTo = ""
            Me.BnrCd = ""
            Me.SoukoCd = ""
            Me.HinJun = HinNarabi.Cd
            Me.HinKbn1 = ""
            Me.HinKbn2 = ""
            Me.HinKbn3 = ""
            Me.HinKbn4 = ""
            Me.HinKbn5 = ""
            Me.Keta = ""
            Me.Zaiko = ZaikoJotai.NoCheck
            Me.Jogai_Hassei0 = False
            Me.Jogai_EndZan0 = False
            Me.Jogai_All0 = False
            Me.SoukoKbn_Jisya = True
            Me.SoukoKbn_ZaikoNotNeed = False
            Me.SoukoKbn_Azuke = False
            Me.SoukoKbn_Azukari = False
            Me.ZaikoYou_All = False
        End Sub
    End Structure

    ''' <summary>
    ''' Report grouping. Hin builds one table with group code '', SoukoHin one table per M50_SOUKO
    ''' warehouse, and Bnr1Hin one table per M51_HIN_BNR category. The same value chooses the
    ''' GROUP_CD column and the GROUP BY of the carry-over and movement queries.
    ''' </summary>
    Public Enum TyohyoSyu
        Hin
        SoukoHin
        Bnr1Hin
    End Enum

    ''' <summary>
    ''' Output of GetData. It holds one DataTable per group that produced at least one row, each
    ''' shaped like m_dtShow, and the grand-total row is appended to the last table.
    ''' </summary>
    Public m_ds As DataSet = New DataSet
    ''' <summary>
    ''' Scratch tables filled by GetData: HIN_MST, ZAN and KON, plus LAST_SIR_TANKA, SOUKO_RUIKEI,
    ''' TAPIN_ZAIKO_KIN, GROUP and M53 when needed. GetData disposes it in Finally and sets it to
    ''' Nothing, so the per-group helpers only work while GetData runs.
    ''' </summary>
    Public m_dsTmp As DataSet = New DataSet
    ''' <summary>
    ''' Stock limits keyed on (SOUKO_CD, HIN_CD), loaded only when a stock-level filter is chosen.
    ''' Outside warehouse mode every row has SOUKO_CD '', so lookups pass '' as the first key.
    ''' </summary>
    Public m_dtM53 As DataTable = New DataTable
    ''' <summary>
    ''' Column template for report rows; MakeDt_HyojiGroup clones its schema for each group table.
    ''' </summary>
    Public m_dtShow As DataTable = New DataTable
    Public m_JokenSql As StringBuilder = New StringBuilder

    ''' <summary>
    ''' Slot numbers for the total arrays, and their values matter. SetDr_Meisai adds slot n into
    ''' slot n + 1 for NowKei and GrpKei, so NowKei (1) feeds GrpKei (2) and GrpKei (2) feeds KaiKei
    ''' (3). Reordering the members would break the roll-up.
    ''' </summary>
    Public Enum enmKei
        HinKei
        NowKei
        GrpKei
        KaiKei
    End Enum

    ''' <summary>
    ''' Runs the whole build and returns 0 on success, or -255 with PO_ErrMsg set. The product
    ''' master, carry-over and movement tables are read before MakeDt_HyojiGroup runs. The optional
    ''' price, group and stock-limit tables are read only when a product or condition will look them
    ''' up.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "MDL_LZ11_001.GetData"

        Dim RetCode As Integer
        Dim sql As StringBuilder = New StringBuilder

        '-------------------------------------------------------------------------------
        RetCode = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------------------------------
#If DEBUG Then
            Console.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss.fff") & " Start " & THIS_METHOD_NAME)
#End If
            ' Fresh DataSets each run keep tables from an earlier call out of this result. m_ds
            ' receives the group tables and m_dsTmp the raw query results.
            m_ds = New DataSet
            m_dsTmp = New DataSet
            ' With TanpinOn the prefix length is cleared before any query is built, so
            ' per-KANRI_NO rows and the code-prefix merge never combine.
            If MDL_LZ11_Main.m_Joken.TanpinOn Then
                MDL_LZ11_Main.m_Joken.Keta = ""
            End If

            ' All four total slots start at zero. In the single-list case GrpKei is never reset
            ' again, so it gathers every added detail row of the run.
            InitSurArr(enmKei.NowKei)
            InitSurArr(enmKei.HinKei)
            InitSurArr(enmKei.GrpKei)
            InitSurArr(enmKei.KaiKei)

            ' 1.商品マスタ読み込み
            If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_M52_HIN(), m_dsTmp, "HIN_MST") < 0 Then
                ' A negative return from ExecuteAdapter counts as a failure. Exit Try leaves
                ' RetCode at -255 and still runs Finally. Each read fills a named table that later
                ' lookups find by that exact name.
                PO_ErrMsg = "読み込みに失敗しました（商品マスタ）"
                Exit Try
            End If

            ' 2.商品ごと繰越残数 読み込み
            If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_ZenZan(), m_dsTmp, "ZAN") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（繰越残高数）"
                Exit Try
            End If

            ' 3.商品ごと今回発生数量 読み込み
            If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_Hassei(), m_dsTmp, "KON") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（今回発生数量）"
                Exit Try
            End If

            ' 4.商品別の仕入の最終日単価　読み込み
            If m_dsTmp.Tables.Item("HIN_MST").Select("TANA_HOU_NM = '最終仕入'").Length > 0 Then
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_LastSirTanka(), m_dsTmp, "LAST_SIR_TANKA") < 0 Then
                    PO_ErrMsg = "読み込みに失敗しました（最終仕入単価）"
                    Exit Try
                End If
            End If

            ' 5.倉庫累計 読み込み
            If m_dsTmp.Tables.Item("HIN_MST").Select("TANA_HOU_NM = '倉庫別移動平均'").Length > 0 Then
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_Ruikei(), m_dsTmp, "SOUKO_RUIKEI") < 0 Then
                    PO_ErrMsg = "読み込みに失敗しました（倉庫累計）"
                    Exit Try
                End If
            End If

            ' 6.単品在庫金額 読み込み
            If Not MDL_LZ11_Main.m_Joken.TanpinOn Then
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_TanpinKin(), m_dsTmp, "TAPIN_ZAIKO_KIN") < 0 Then
                    PO_ErrMsg = "読み込みに失敗しました（単品在庫金額）"
                    Exit Try
                End If
            End If

            ' Both group queries alias their code and name as GROUP_CD and GROUP_NM in one table
            ' called GROUP, so the loop below works the same for warehouses and categories. The
            ' single-list report reads no group table.
            If MDL_LZ11_Main.m_Joken.Tyohyo = MDL_LZ11_001.TyohyoSyu.SoukoHin Then
                'グループをまとめて読み込む
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_M50_SOUKO(), m_dsTmp, "GROUP") < 0 Then
                    PO_ErrMsg = "倉庫マスタの読み込みに失敗しました"
                    Exit Try
                End If
            ElseIf MDL_LZ11_Main.m_Joken.Tyohyo = MDL_LZ11_001.TyohyoSyu.Bnr1Hin Then
                'グループをまとめて読み込む
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_M51_HIN_BNR(), m_dsTmp, "GROUP") < 0 Then
                    PO_ErrMsg = "商品分類マスタの読み込みに失敗しました"
                    Exit Try
                End If
            End If
            '在庫状態計算の取得
            If Not MDL_LZ11_Main.m_Joken.Zaiko = ZaikoJotai.NoCheck Then
                ' ７．倉庫別商品マスタ 読み込み
                If FK01.gcnnMain.ExecuteAdapter(MakeSql_Read_M53_SOUKO_HIN(), m_dsTmp, "M53") < 0 Then
                    PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました"
                    Exit Try
                End If
                ' The composite primary key lets MakeDt_HyojiGroup call Rows.Find with (SOUKO_CD,
                ' HIN_CD) instead of scanning the table.
                m_dtM53 = m_dsTmp.Tables("M53")
                m_dtM53.PrimaryKey = New DataColumn() {m_dtM53.Columns("SOUKO_CD"), m_dtM53.Columns("HIN_CD")}

            End If

            ' Every group table, subtotal row and total row uses these columns. HIN_CD_HIHYOJI
            ' always holds the product code (or prefix) used for matching, while HIN_CD may show
            ' HIN_KM instead.
            m_dtShow = New DataTable
            m_dtShow.Columns.Add("GROUP_CD", GetType(String))
            m_dtShow.Columns.Add("GROUP_NM", GetType(String))
            m_dtShow.Columns.Add("HIN_CD_HIHYOJI", GetType(String))
            m_dtShow.Columns.Add("HIN_CD", GetType(String))
            m_dtShow.Columns.Add("HIN_NM", GetType(String))
            m_dtShow.Columns.Add("KANRI_NO", GetType(String))
            m_dtShow.Columns.Add("TANA_HOU_NM", GetType(String))
            m_dtShow.Columns.Add("TANKA", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_ZAN_ZEN", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_URI", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_MESSON", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_SIR", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_NYU", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_SYU", GetType(Decimal))
            m_dtShow.Columns.Add("SUR_ZAN_KON", GetType(Decimal))
            m_dtShow.Columns.Add("KIN_ZAN_KON", GetType(Decimal))


            ' 8.データ作成

            Select Case MDL_LZ11_Main.m_Joken.Tyohyo
                ' One pass over all products with group code ''. No group-total row is written,
                ' because MakeDt_HyojiGroup adds that row only for a non-empty group code.
                Case TyohyoSyu.Hin
                    '全選択
                    If MakeDt_HyojiGroup("", "", PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                    ' Without a group-total row, SetDr_Meisai never adds GrpKei into KaiKei, so
                    ' the grand total is copied from GrpKei here. Example: detail rows with
                    ' closing quantities 5 and 7 leave GrpKei at 12, which becomes the grand
                    ' total.
                    m_surZanZen(3) = m_surZanZen(2)
                    m_surUri(3) = m_surUri(2)
                    m_surMesson(3) = m_surMesson(2)
                    m_surSir(3) = m_surSir(2)
                    m_surNyu(3) = m_surNyu(2)
                    m_surSyu(3) = m_surSyu(2)
                    m_surZanKon(3) = m_surZanKon(2)
                    m_kinZanKon(3) = m_kinZanKon(2)
                Case Else
                    ' Each group gets its own table and a cleared GrpKei. The group-total row
                    ' written by MakeDt_HyojiGroup then adds that group into KaiKei.
                    Dim dtGroup As DataTable = m_dsTmp.Tables("GROUP")
                    For ii As Integer = 0 To dtGroup.Rows.Count - 1 Step 1
                        'グルーピングMSTから抽出
                        Call InitSurArr(enmKei.GrpKei)
                        ' The trimmed code becomes the table name. It is matched against GROUP_CD
                        ' in ZAN and KON, against SOUKO_CD in SOUKO_RUIKEI, TAPIN_ZAIKO_KIN and
                        ' m_dtM53, and against HIN_BNR_CD1 in HIN_MST in category mode.
                        Dim GrpCd = dtGroup.Rows(ii)("GROUP_CD").ToString.Trim
                        Dim GrpNm = dtGroup.Rows(ii)("GROUP_NM").ToString.Trim

                        If MakeDt_HyojiGroup(GrpCd, GrpNm, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                    Next ii
            End Select

            '最終行に合計行を作成して追加
            If m_ds.Tables.Count <> 0 Then
                ' The grand-total row goes at the end of the last group table, not into a table of
                ' its own, and takes that table's first GROUP_CD. When no group produced rows,
                ' m_ds has no tables and no total row is written.
                Dim dt As DataTable = m_ds.Tables(m_ds.Tables.Count - 1)
                Dim dr As DataRow
                dr = dt.NewRow
                dr("GROUP_CD") = dt.Rows(0)("GROUP_CD")
                dr("GROUP_NM") = ""
                dr("HIN_CD_HIHYOJI") = ""
                dr("HIN_CD") = ""
                dr("HIN_NM") = "＊　" & FK01.gstrKaiRyk & "計　＊"
                dr("KANRI_NO") = ""
                Call SetDr_Meisai(enmKei.KaiKei, dr)
                dt.Rows.Add(dr)
            End If

            RetCode = 0

        Catch ex As Exception
            ' A StackTrace created here starts at this method, so frame 0 names GetData and its
            ' module, not the frame that threw. The exception message is what identifies the
            ' failure.
            Dim stExc As StackFrame
            Dim stTrace As StackTrace = New StackTrace
            stExc = stTrace.GetFrame(0) '今実行しているメソッド

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stExc.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stExc.GetMethod.Name

        Finally
            ' m_dsTmp is released after an error too. Errors from Dispose are swallowed so they
            ' cannot replace the message already in PO_ErrMsg.
            If Not m_dsTmp Is Nothing Then
                Try
                    m_dsTmp.Dispose()
                    m_dsTmp = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try
#If DEBUG Then
        Console.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss.fff") & " End " & THIS_METHOD_NAME)
#End If
        Return RetCode
    End Function

    ''' <summary>
    ''' Doubles single quotes so a condition value stays inside its SQL string literal; Nothing
    ''' becomes an empty string. Example: AB'C becomes AB''C.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    ' 1.商品マスタ　読み込み
    Public Function MakeSql_Read_M52_HIN() As String
        ' Product master query whose rows drive MakeDt_HyojiGroup, so a product filtered out here
        ' never appears even if it has movements. With TanpinOn a product is repeated once per
        ' matching M57_TANPIN record, or appears once with KANRI_NO '' when it has none.
        Dim sql As New StringBuilder
        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" M52.HIN_CD, ")
        sql.AppendLine(" M52.HIN_NM, ")
        sql.AppendLine(" M52.HIN_KM, ")
        sql.AppendLine(" M52.HIN_RM, ")
        ' Turns TANA_HOU into the labels that GetData and SetDr_Tanka_CalcZanKin test. Codes other
        ' than 1, 12 and 3 give NULL, whose ToString is '', so such products fall into the last
        ' pricing branch.
        sql.AppendLine(" (CASE M52.TANA_HOU WHEN 1 THEN '最終仕入' WHEN 12 THEN '倉庫別移動平均' WHEN 3 THEN '在庫単価' END ) AS TANA_HOU_NM, ")
        sql.AppendLine(" M52.TANPIN_FL, ")
        sql.AppendLine(" M52.ZAIKO_TNK_NUKI, ")
        sql.AppendLine(" M52.KNG_HSU_FL, ")
        ' ZAIKO_KIN exists only in this branch, and SetDr_Tanka_CalcZanKin reads it only when
        ' TanpinOn is set, so the two conditions must stay in step.
        If MDL_LZ11_Main.m_Joken.TanpinOn Then
            sql.AppendLine(" IsNull(M57.KANRI_NO, '') AS KANRI_NO, ")
            sql.AppendLine(" IsNull(M57.ZAIKO_KIN, 0) AS ZAIKO_KIN, ")
        Else
            sql.AppendLine(" '' AS KANRI_NO, ")
        End If
        sql.AppendLine(" M52.HIN_BNR_CD1, ")
        sql.AppendLine(" M52.SIYO_KBN ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" M52_HIN AS M52 ")
        If MDL_LZ11_Main.m_Joken.TanpinOn Then
            sql.AppendLine(" LEFT JOIN M57_TANPIN AS M57 ON ")
            sql.AppendLine("  M57.HIN_CD = M52.HIN_CD AND M57.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        End If
        ' Every optional filter ends in AND and the company condition always comes last, so the
        ' WHERE clause is well formed whichever filters are present.
        sql.AppendLine("WHERE ")
        If Not MDL_LZ11_Main.m_Joken.ZaikoYou_All Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdFr <> "" Then
            sql.AppendLine(" M52.HIN_CD >= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdFr) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdTo <> "" Then
            sql.AppendLine(" M52.HIN_CD <= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdTo) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND ")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn1) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn2) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn3) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn4) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn5) & "' AND")
        End If
        sql.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        ' Adding KANRI_NO keeps each product's single-item rows in order; MakeDt_HyojiGroup sorts
        ' again in memory.
        sql.AppendLine("ORDER BY M52.HIN_CD " & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", M57.KANRI_NO ", ""))

        Return sql.ToString
    End Function

    ' 2.商品ごと繰越残数 読み込み
    Public Function MakeSql_Read_ZenZan() As String
        ' Opening balance: sums SUR per group, product and (with TanpinOn) KANRI_NO. It covers
        ' rows from FK01.gunyZAIKO_KAISI_YMD up to, but not including, KikanFr.
        Dim sql As New StringBuilder
        sql.Length = 0

        sql.AppendLine("SELECT ")
        ' GROUP_CD is '', the warehouse code or the product's HIN_BNR_CD1, so MakeDt_HyojiGroup
        ' can filter ZAN by group through one column. The GROUP BY below must follow the same
        ' switch.
        Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                sql.AppendLine(" '' AS GROUP_CD, ")
            Case TyohyoSyu.SoukoHin
                sql.AppendLine(" R31.SOUKO_CD AS GROUP_CD, ")
            Case TyohyoSyu.Bnr1Hin
                sql.AppendLine(" M52.HIN_BNR_CD1 AS GROUP_CD, ")
        End Select
        sql.AppendLine(" R31.HIN_CD, ")
        If MDL_LZ11_Main.m_Joken.TanpinOn Then
            sql.AppendLine(" R31.KANRI_NO, ")
        Else
            sql.AppendLine(" '' AS KANRI_NO, ")
        End If
        sql.AppendLine(" SUM(R31.SUR) AS ZAN_SUR ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" R31_SOUKO_HIN AS R31 ")
        sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sql.AppendLine("  M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        ' M50_SOUKO is joined only when the kind filter below will reference it, which is when at
        ' least one SoukoKbn flag is off.
        If Not MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
            sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
            sql.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End If
        sql.AppendLine("WHERE ")
        If Not MDL_LZ11_Main.m_Joken.ZaikoYou_All Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        End If
        ' Rows with HIN_SYU_BNR of 91 or more are left out of the quantities; the movement and
        ' single-item queries use the same bound.
        sql.AppendLine(" R31.HIN_SYU_BNR < 91 AND ")
        If MDL_LZ11_Main.m_Joken.HinCdFr <> "" Then
            sql.AppendLine(" R31.HIN_CD >= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdFr) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdTo <> "" Then
            sql.AppendLine(" R31.HIN_CD <= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdTo) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.SoukoCd <> "" Then
            sql.AppendLine(" R31.SOUKO_CD = '" & SqlText(MDL_LZ11_Main.m_Joken.SoukoCd) & "' AND")
        End If

        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND ")
        End If

        If MDL_LZ11_Main.m_Joken.HinKbn1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn1) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn2) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn3) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn4) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn5) & "' AND")
        End If
        ' Builds an OR list of the selected warehouse kinds. Example: Jisya and Azuke on, the
        ' others off, gives ( M50.SOUKO_KBN = 1 OR M50.SOUKO_KBN = 2 ) AND. With all four off the
        ' list stays empty and no filter is added.
        If Not MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
            Dim strSOUKO_KBN As New StringBuilder
            strSOUKO_KBN.Length = 0
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya Then
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 1 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 0 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 2 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 3 ")
            End If
            If strSOUKO_KBN.Length <> 0 Then
                sql.Append("(" & strSOUKO_KBN.ToString & ") AND")
            End If
        End If


        ' The date column follows the stock basis in FK01.gunyZAIKO_KJN: INOUT_YMD for HaitYmd,
        ' DEN_YMD otherwise. This strict < KikanFr and the >= KikanFr in MakeSql_Read_Hassei put
        ' each row into the opening balance or into the period, never both.
        If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
            sql.AppendLine(" R31.INOUT_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND ")
            sql.AppendLine(" R31.INOUT_YMD < '" & SqlText(MDL_LZ11_Main.m_Joken.KikanFr) & "' AND ")
        Else
            sql.AppendLine(" R31.DEN_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND ")
            sql.AppendLine(" R31.DEN_YMD < '" & SqlText(MDL_LZ11_Main.m_Joken.KikanFr) & "' AND ")
        End If
        sql.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        sql.AppendLine("GROUP BY ")
        ' GROUP BY has to list every non-aggregated SELECT column. GROUP_CD is a constant '' in
        ' the single-list case, so only the product and KANRI_NO are grouped there.
        Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                sql.AppendLine(" R31.HIN_CD " & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", R31.KANRI_NO ", ""))
            Case TyohyoSyu.SoukoHin
                sql.AppendLine(" R31.SOUKO_CD, R31.HIN_CD " & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", R31.KANRI_NO ", ""))
            Case TyohyoSyu.Bnr1Hin
                sql.AppendLine(" M52.HIN_BNR_CD1, R31.HIN_CD " & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", R31.KANRI_NO ", ""))
        End Select

        Return sql.ToString
    End Function

    Public Function MakeSql_Read_Hassei() As String
        ' Period movement: one row per group, product and (with TanpinOn) KANRI_NO, with five
        ' conditional sums of SUR. Rows run from the later of the stock start date and KikanFr
        ' through KikanTo inclusive. M50 is always joined here because the kind filter may
        ' reference it.
        Dim sql As New StringBuilder
        sql.Length = 0
        sql.AppendLine("SELECT ")
        Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                sql.AppendLine(" '' AS GROUP_CD, ")
            Case TyohyoSyu.SoukoHin
                sql.AppendLine(" R31.SOUKO_CD AS GROUP_CD, ")
            Case TyohyoSyu.Bnr1Hin
                sql.AppendLine(" M52.HIN_BNR_CD1 AS GROUP_CD, ")
        End Select
        sql.AppendLine(" R31.HIN_CD, ")
        If MDL_LZ11_Main.m_Joken.TanpinOn Then
            sql.AppendLine(" R31.KANRI_NO, ")
        Else
            sql.AppendLine(" '' AS KANRI_NO, ")
        End If
        sql.AppendLine("")
        sql.AppendLine("")
        sql.AppendLine(" /* --- 売上--- マイナスする */")
        ' Sales, losses and outgoing transfers are negated here, and MakeDt_HyojiGroup subtracts
        ' them again for the closing quantity, so their raw SUR values end up added unchanged.
        ' Each CASE is tested on its own, so a row matching two conditions counts in both columns.
        sql.AppendLine(" (SUM( CASE ")
        sql.AppendLine("  WHEN (R31.DEN_BNR_CD = '5' OR ")
        sql.AppendLine("        R31.DEN_BNR_CD = 'B' ) ")
        sql.AppendLine("   THEN R31.SUR ")
        sql.AppendLine("  ELSE 0 END)* -1) AS SUR_URI, ")
        sql.AppendLine(" /* --- 滅失全損--- マイナスする */")
        sql.AppendLine(" (SUM( CASE ")
        sql.AppendLine("  WHEN (R31.DENKU_CD = 'E14' OR R31.DENKU_CD = 'E16') THEN R31.SUR ")
        sql.AppendLine("  ELSE 0 END)* -1) AS SUR_MESSON, ")
        sql.AppendLine("")
        sql.AppendLine(" /* --- 数量_仕入 --- */")
        sql.AppendLine(" SUM( CASE ")
        sql.AppendLine("  WHEN R31.DEN_BNR_CD = '1' THEN R31.SUR ")
        sql.AppendLine("  ELSE 0 END) AS SUR_SIR, ")
        sql.AppendLine("")
        sql.AppendLine(" /* --- 数量_入庫 --- */")
        sql.AppendLine(" SUM( CASE ")
        sql.AppendLine(" WHEN (R31.DENKU_CD = '711' OR ")
        sql.AppendLine("       R31.DENKU_CD = 'E12' OR ")
        sql.AppendLine("       R31.DENKU_CD = 'F12' OR ")
        sql.AppendLine("       R31.HIN_SYU_BNR = 62) ")
        sql.AppendLine("  THEN R31.SUR ")
        sql.AppendLine(" ELSE 0 END) AS SUR_NYU, ")
        sql.AppendLine("")
        sql.AppendLine(" /* --- 数量_出庫 --- マイナスする */")
        sql.AppendLine(" (SUM( CASE ")
        sql.AppendLine(" WHEN (R31.DENKU_CD = '712' OR ")
        sql.AppendLine("       R31.DENKU_CD = '713' OR ")
        sql.AppendLine("       R31.DENKU_CD = 'E13' OR ")
        sql.AppendLine("       R31.DENKU_CD = 'F13' OR ")
        sql.AppendLine("       R31.HIN_SYU_BNR = 63) ")
        sql.AppendLine("  THEN R31.SUR ")
        sql.AppendLine(" ELSE 0 END)* -1) AS SUR_SYU ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" R31_SOUKO_HIN AS R31  ")
        sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        sql.AppendLine(" M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
        sql.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine("WHERE ")
        sql.AppendLine(" R31.HIN_SYU_BNR < 91 AND ")

        If MDL_LZ11_Main.m_Joken.HinCdFr <> "" Then
            sql.AppendLine(" R31.HIN_CD >= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdFr) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdTo <> "" Then
            sql.AppendLine(" R31.HIN_CD <= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdTo) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.SoukoCd <> "" Then
            sql.AppendLine(" R31.SOUKO_CD = '" & SqlText(MDL_LZ11_Main.m_Joken.SoukoCd) & "' AND")
        End If

        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND ")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn1) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn2) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn3) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn4) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn5) & "' AND")
        End If
        If Not MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
            Dim strSOUKO_KBN As New StringBuilder
            strSOUKO_KBN.Length = 0
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya Then
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 1 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 0 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 2 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" M50.SOUKO_KBN = 3 ")
            End If
            If strSOUKO_KBN.Length <> 0 Then
                sql.Append("(" & strSOUKO_KBN.ToString & ") AND")
            End If
        End If


        ' Both the stock start date and KikanFr bound the range from below, so the later of the
        ' two wins.
        If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
            sql.AppendLine(" R31.INOUT_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND")
            sql.AppendLine(" R31.INOUT_YMD >= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanFr) & "' AND")
            sql.AppendLine(" R31.INOUT_YMD <= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanTo) & "' AND")
        Else
            sql.AppendLine(" R31.DEN_YMD  >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND")
            sql.AppendLine(" R31.DEN_YMD  >= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanFr) & "' AND")
            sql.AppendLine(" R31.DEN_YMD  <= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanTo) & "' AND")
        End If

        sql.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        sql.AppendLine("GROUP BY ")
        Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                sql.AppendLine(" R31.HIN_CD " & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", R31.KANRI_NO", ""))
            Case TyohyoSyu.SoukoHin
                sql.AppendLine(" R31.SOUKO_CD, R31.HIN_CD" & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", R31.KANRI_NO", ""))
            Case TyohyoSyu.Bnr1Hin
                sql.AppendLine(" M52.HIN_BNR_CD1, R31.HIN_CD" & IIf(MDL_LZ11_Main.m_Joken.TanpinOn, ", R31.KANRI_NO", ""))
        End Select

        Return sql.ToString
    End Function

    Public Function MakeSql_Read_LastSirTanka() As String
        ' Last-purchase prices for TANA_HOU = 1 products. The inner query finds each product's
        ' latest purchase date (DEN_BNR_CD '1') on or before KikanTo, and the join brings back
        ' every purchase row on that date. A product can return several rows;
        ' SetDr_Tanka_CalcZanKin picks one by sorting.
        Dim sql As New StringBuilder
        sql.Length = 0

        sql.AppendLine("SELECT ")
        sql.AppendLine(" R31.HIN_CD, ")
        sql.AppendLine(" R31.DEN_YMD, ")
        ' Packs slip number and line into one sort key. Example: DATA_NO 42 and SIR_LINE_NO 3 give
        ' 42003, which sorts after 42002 and before 43001. This order matches (DATA_NO, line) only
        ' while SIR_LINE_NO stays below 1000.
        sql.AppendLine(" ((R31.DATA_NO *1000) + R31.SIR_LINE_NO) AS DATA_LINE_NO, ")
        sql.AppendLine(" R31.TANKA_ZEIOFF ")

        sql.AppendLine("FROM ")
        sql.AppendLine(" /* ---------------------------------------- */")
        sql.AppendLine(" /* 仕入日≦期間Toの最終仕入日を取得する。商品別 */")
        sql.AppendLine("(")
        sql.AppendLine("  SELECT R31_1.HIN_CD, MAX(R31_1.DEN_YMD) AS MAX_YMD FROM ")
        sql.AppendLine("   R31_SOUKO_HIN AS R31_1 ")
        sql.AppendLine("   LEFT JOIN M52_HIN AS M52 ON ")
        sql.AppendLine("   M52.HIN_CD = R31_1.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine("  WHERE")
        sql.AppendLine("   R31_1.DEN_BNR_CD = '1'  AND ")
        If Not MDL_LZ11_Main.m_Joken.ZaikoYou_All Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        End If
        ' The cut-off is KikanTo alone, so a purchase dated before the period can still set the
        ' price.
        sql.AppendLine("   M52.TANA_HOU = 1 AND ")
        sql.AppendLine("   R31_1.DEN_YMD <= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanTo) & "' AND ")
        If MDL_LZ11_Main.m_Joken.HinCdFr <> "" Then
            sql.AppendLine(" R31_1.HIN_CD >= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdFr) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdTo <> "" Then
            sql.AppendLine(" R31_1.HIN_CD <= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdTo) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn1) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn2) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn3) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn4) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn5) & "' AND")
        End If
        sql.AppendLine("   R31_1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine("  GROUP BY R31_1.HIN_CD ")
        sql.AppendLine(") AS Sub_SIR ")
        sql.AppendLine(" /* ---------------------------------------- */")
        ' The join needs no product filters of its own, because matching HIN_CD to the inner
        ' result already limits it to the products found there.
        sql.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31 ON  ")
        sql.AppendLine("  R31.DEN_BNR_CD = '1'  AND ")
        sql.AppendLine("  R31.DEN_YMD = Sub_SIR.MAX_YMD AND  ")
        sql.AppendLine("  R31.HIN_CD = Sub_SIR.HIN_CD AND  ")
        sql.AppendLine("  R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        Return sql.ToString
    End Function

    Public Function MakeSql_Read_Ruikei() As String
        ' Running totals for TANA_HOU = 12 products: SUR and ZEIOFF summed from the stock start
        ' date through KikanTo. They are grouped per product, or per warehouse and product in
        ' warehouse mode. This range always uses DEN_YMD and the bound HIN_SYU_BNR < 101.
        Dim sql As New StringBuilder
        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" R31.HIN_CD, ")
        If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
            sql.AppendLine(" R31.SOUKO_CD, ")
        End If
        sql.AppendLine(" SUM(R31.SUR) AS SUM_SUR, ")
        sql.AppendLine(" SUM(R31.ZEIOFF) AS SUM_ZEIOFF  ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" R31_SOUKO_HIN AS R31 ")
        sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sql.AppendLine(" M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine("WHERE")
        If Not MDL_LZ11_Main.m_Joken.ZaikoYou_All Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        End If
        sql.AppendLine(" M52.TANA_HOU = 12 AND ")
        sql.AppendLine(" R31.DEN_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND ")
        sql.AppendLine(" R31.DEN_YMD <= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanTo) & "' AND ")
        sql.AppendLine(" R31.HIN_SYU_BNR < 101 AND ")
        If MDL_LZ11_Main.m_Joken.HinCdFr <> "" Then
            sql.AppendLine(" R31.HIN_CD >= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdFr) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdTo <> "" Then
            sql.AppendLine(" R31.HIN_CD <= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdTo) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn1) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn2) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn3) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn4) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn5) & "' AND")
        End If
        sql.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' The grouping has to match the SOUKO_CD filter that SetDr_Tanka_CalcZanKin applies in
        ' warehouse mode.
        If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
            sql.AppendLine("GROUP BY R31.SOUKO_CD, R31.HIN_CD  ")
        Else
            sql.AppendLine("GROUP BY R31.HIN_CD ")
        End If

        Return sql.ToString
    End Function

    Public Function MakeSql_Read_TanpinKin() As String
        ' Single-item stock value, read only without TanpinOn. The inner query sums SUR up to
        ' KikanTo per (warehouse,) product and KANRI_NO for TANPIN_FL = 1 products. The join then
        ' adds each combination's M57 ZAIKO_KIN.
        Dim sql As New StringBuilder
        sql.Length = 0

        sql.AppendLine("SELECT ")
        sql.AppendLine(" R31Sum.HIN_CD, ")
        sql.AppendLine(" R31Sum.SOUKO_CD, ")
        sql.AppendLine(" R31Sum.KANRI_NO, ")
        sql.AppendLine(" R31Sum.ZAN_SUR, ")
        sql.AppendLine(" M57.ZAIKO_KIN  ")
        sql.AppendLine("FROM ")
        sql.AppendLine("/* ------------------------------------------------- */")
        sql.AppendLine("/* 期間To時点で残数がある単品のみ取得 */")
        sql.AppendLine("(")
        sql.AppendLine("SELECT ")
        sql.AppendLine(" R31.HIN_CD, ")
        ' SOUKO_CD is always selected so the lookup can filter by it in warehouse mode; elsewhere
        ' it is '' and the lookup ignores it.
        If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
            sql.AppendLine(" R31.SOUKO_CD, ")
        Else
            sql.AppendLine(" '' AS SOUKO_CD, ")
        End If
        sql.AppendLine(" R31.KANRI_NO, ")
        sql.AppendLine(" SUM(R31.SUR) AS ZAN_SUR ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" R31_SOUKO_HIN AS R31 ")
        sql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        sql.AppendLine(" M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine("WHERE")
        sql.AppendLine(" R31.HIN_SYU_BNR < 91 AND ")
        If Not MDL_LZ11_Main.m_Joken.ZaikoYou_All Then
            sql.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        End If
        sql.AppendLine(" M52.TANPIN_FL = 1 AND ")
        sql.AppendLine(" R31.DEN_YMD <= '" & SqlText(MDL_LZ11_Main.m_Joken.KikanTo) & "' AND ")
        If MDL_LZ11_Main.m_Joken.HinCdFr <> "" Then
            sql.AppendLine(" R31.HIN_CD >= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdFr) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinCdTo <> "" Then
            sql.AppendLine(" R31.HIN_CD <= '" & SqlText(MDL_LZ11_Main.m_Joken.HinCdTo) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn1 <> "" Then
            sql.AppendLine(" M52.HIN_KBN1 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn1) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn2 <> "" Then
            sql.AppendLine(" M52.HIN_KBN2 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn2) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn3 <> "" Then
            sql.AppendLine(" M52.HIN_KBN3 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn3) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn4 <> "" Then
            sql.AppendLine(" M52.HIN_KBN4 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn4) & "' AND")
        End If
        If MDL_LZ11_Main.m_Joken.HinKbn5 <> "" Then
            sql.AppendLine(" M52.HIN_KBN5 = '" & SqlText(MDL_LZ11_Main.m_Joken.HinKbn5) & "' AND")
        End If
        sql.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
            sql.AppendLine("GROUP BY R31.SOUKO_CD, R31.HIN_CD, R31.KANRI_NO  ")
        Else
            sql.AppendLine("GROUP BY R31.HIN_CD, R31.KANRI_NO ")
        End If
        ' Keeps only combinations still in stock at KikanTo; items with a zero or negative total
        ' are not valued.
        sql.AppendLine("HAVING SUM(R31.SUR)> 0 ")
        sql.AppendLine(") AS R31Sum ")
        sql.AppendLine("/* ------------------------------------------------- */")
        ' The outer WHERE also drops combinations without an M57 row, since a NULL ZAIKO_KIN fails
        ' <> 0.
        sql.AppendLine("LEFT JOIN M57_TANPIN AS M57 ON ")
        sql.AppendLine(" M57.HIN_CD = R31Sum.HIN_CD AND  ")
        sql.AppendLine(" M57.KANRI_NO = R31Sum.KANRI_NO AND  ")
        sql.AppendLine(" M57.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sql.AppendLine("WHERE ")
        sql.AppendLine(" M57.ZAIKO_KIN <> 0  ")

        Return sql.ToString
    End Function

    '10.倉庫マスタ 読み込み
    Public Function MakeSql_Read_M50_SOUKO() As String
        ' Warehouse groups in SOUKO_CD order, limited to SIYO_KBN = 1 and to the chosen warehouse.
        ' It uses the same SoukoKbn rule as the R31 queries, so the group tables and their
        ' movement rows cover the same warehouse kinds.
        Dim sql As New StringBuilder
        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" SOUKO_CD AS GROUP_CD, ")
        sql.AppendLine(" SOUKO_RM AS GROUP_NM ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" M50_SOUKO ")
        sql.AppendLine(" WHERE ")
        If MDL_LZ11_Main.m_Joken.SoukoCd <> "" Then
            sql.AppendLine(" SOUKO_CD = '" & SqlText(MDL_LZ11_Main.m_Joken.SoukoCd) & "' AND")
        End If
        If Not MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke OrElse Not MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
            Dim strSOUKO_KBN As New StringBuilder
            strSOUKO_KBN.Length = 0
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Jisya Then
                strSOUKO_KBN.AppendLine(" SOUKO_KBN = 1 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_ZaikoNotNeed Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" SOUKO_KBN = 0 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Azuke Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" SOUKO_KBN = 2 ")
            End If
            If MDL_LZ11_Main.m_Joken.SoukoKbn_Azukari Then
                If strSOUKO_KBN.Length <> 0 Then
                    strSOUKO_KBN.Append(" OR ")
                End If
                strSOUKO_KBN.AppendLine(" SOUKO_KBN = 3 ")
            End If
            If strSOUKO_KBN.Length <> 0 Then
                sql.Append("(" & strSOUKO_KBN.ToString & ") AND")
            End If
        End If
        sql.AppendLine(" SIYO_KBN = 1 AND ")
        sql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        sql.AppendLine("ORDER BY SOUKO_CD ")

        Return sql.ToString
    End Function

    '11.商品分類_1マスタ 読み込み
    Public Function MakeSql_Read_M51_HIN_BNR() As String
        ' Category groups: HIN_BNR_KBN '1' entries, optionally narrowed to BnrCd, in code order.
        ' Their codes are matched against HIN_BNR_CD1 in HIN_MST, ZAN and KON.
        Dim sql As New StringBuilder
        sql.Length = 0
        sql.AppendLine("SELECT ")
        sql.AppendLine(" HIN_BNR_CD AS GROUP_CD, ")
        sql.AppendLine(" HIN_BNR_NM AS GROUP_NM ")
        sql.AppendLine("FROM ")
        sql.AppendLine(" M51_HIN_BNR ")
        sql.AppendLine(" WHERE ")
        sql.AppendLine(" HIN_BNR_KBN = '" & "1" & "' AND ")
        If MDL_LZ11_Main.m_Joken.BnrCd <> "" Then
            sql.AppendLine(" HIN_BNR_CD = '" & SqlText(MDL_LZ11_Main.m_Joken.BnrCd) & "' AND")
        End If
        sql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        sql.AppendLine("ORDER BY HIN_BNR_CD ")

        Return sql.ToString
    End Function

    ' 9.在庫状態読み込み 読み込み (倉庫別)
    Public Function MakeSql_Read_M53_SOUKO_HIN() As String
        ' Minimum and maximum stock levels. In warehouse mode they are read per warehouse.
        ' Otherwise they are summed across warehouses per product with SOUKO_CD '', so they
        ' compare against the total closing quantity; minimums of 10 and 5 give 15.
        Dim sql As New StringBuilder
        sql.Length = 0
        sql.AppendLine("SELECT  ")
        Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.SoukoHin
                sql.AppendLine(" SOUKO_CD, HIN_CD, SAITEI_ZAI, SAIDAI_ZAI ")
            Case Else
                sql.AppendLine(" '' AS SOUKO_CD, ")
                sql.AppendLine(" HIN_CD, ")
                sql.AppendLine(" SUM(SAITEI_ZAI) AS SAITEI_ZAI, ")
                sql.AppendLine(" SUM(SAIDAI_ZAI) AS SAIDAI_ZAI ")
        End Select
        sql.AppendLine("FROM ")
        sql.AppendLine(" M53_SOUKO_HIN ")
        sql.AppendLine(" WHERE ")
        ' Rows whose relevant limit is zero are left out. MakeDt_HyojiGroup skips products it
        ' cannot find, so a product with that limit at zero never passes the stock-level test.
        Select Case MDL_LZ11_Main.m_Joken.Zaiko
            Case ZaikoJotai.WareOnly
                sql.AppendLine(" SAITEI_ZAI <> 0 AND")
            Case ZaikoJotai.KoeOnly
                sql.AppendLine(" SAIDAI_ZAI <> 0 AND")
        End Select
        If MDL_LZ11_Main.m_Joken.SoukoCd <> "" Then
            sql.AppendLine(" SOUKO_CD = '" & SqlText(MDL_LZ11_Main.m_Joken.SoukoCd) & "' AND")
        End If
        sql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        ' Only the summed form needs GROUP BY; the warehouse form returns M53 rows as stored.
        Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.SoukoHin

            Case Else
                sql.AppendLine("GROUP BY HIN_CD ")
        End Select
        sql.AppendLine("ORDER BY SOUKO_CD, HIN_CD ")
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Builds one group table and returns 0, or -255 with PO_ErrMsg. For each HIN_MST row it finds
    ''' the ZAN and KON rows, sums them into NowKei and prices the result. It then applies the
    ''' exclusion and stock-level tests and adds a detail row and product subtotals, with the
    ''' group-total row last. Warehouse mode does not narrow HIN_MST, so each warehouse table lists
    ''' every product that the tests keep.
    ''' </summary>
    Public Function MakeDt_HyojiGroup(ByVal PI_GropuCd As String, ByVal PI_GropuNm As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "MDL_LZ11_001.MakeDt_HyojiGroup"

        Dim RetCode As Integer
        Dim drHin() As DataRow = Nothing
        Dim drZan() As DataRow = Nothing
        Dim drKon() As DataRow = Nothing
        Dim strHinCdPrev As String = ""

        Dim Tanka As Decimal
        RetCode = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------------------------------
#If DEBUG Then
            Console.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss.fff") & " Start " & THIS_METHOD_NAME)
#End If
            ' Clone copies the columns only; the table is named after the group code, which is ''
            ' in the single-list case.
            Dim dt As DataTable = m_dtShow.Clone
            dt.TableName = PI_GropuCd

            '商品データ取得（昇順）
            Select Case MDL_LZ11_Main.m_Joken.Tyohyo
                ' Product and warehouse reports take every product; only the category report
                ' narrows HIN_MST to the current category.
                Case TyohyoSyu.Hin, TyohyoSyu.SoukoHin

                    If MDL_LZ11_Main.m_Joken.HinJun = HinNarabi.Km Then
                        drHin = m_dsTmp.Tables.Item("HIN_MST").Select("", "HIN_KM ASC, HIN_CD ASC, KANRI_NO ASC")
                    Else
                        drHin = m_dsTmp.Tables.Item("HIN_MST").Select("", "HIN_CD ASC, KANRI_NO ASC")
                    End If

                Case TyohyoSyu.Bnr1Hin

                    If MDL_LZ11_Main.m_Joken.HinJun = HinNarabi.Km Then
                        drHin = m_dsTmp.Tables.Item("HIN_MST").Select("HIN_BNR_CD1 = '" & PI_GropuCd & "'", "HIN_KM ASC, HIN_CD ASC, KANRI_NO ASC")
                    Else
                        drHin = m_dsTmp.Tables.Item("HIN_MST").Select("HIN_BNR_CD1 = '" & PI_GropuCd & "'", "HIN_CD ASC, KANRI_NO ASC")
                    End If


            End Select

            ' The product subtotal starts at zero for each group and is cleared again after every
            ' subtotal check that fires.
            Call InitSurArr(enmKei.HinKei)

            For ii As Integer = 0 To drHin.Length - 1 Step 1

                Dim strHinCd As String = CStr(drHin(ii)("HIN_CD")).Trim
                Dim strHinKm As String = CStr(drHin(ii)("HIN_KM")).Trim
                Dim strHinNm As String = CStr(drHin(ii)("HIN_NM")).Trim
                Dim strKanriNo As String = CStr(drHin(ii)("KANRI_NO")).Trim

                ' Prefix mode: only the first product of each run of equal prefixes reads ZAN and
                ' KON, using LIKE 'prefix%'. All products under that prefix are summed into one
                ' row labelled with the prefix. Example: Keta 2 and codes AB01, AB02, AC01 give
                ' rows AB and AC, and AB02 jumps to HinKeiCheck. strHinCdPrev starts as '', so the
                ' first product always opens a prefix.
                If CStr(MDL_LZ11_Main.m_Joken.Keta) <> "" Then
                    If Not strHinCdPrev = Left(strHinCd, CInt(MDL_LZ11_Main.m_Joken.Keta)).Trim Then
                        ' A code no longer than the prefix length is used whole, because Substring
                        ' would throw past the end of the string.
                        If strHinCd.Length <= CInt(MDL_LZ11_Main.m_Joken.Keta) Then
                            strHinCdPrev = strHinCd
                        Else
                            strHinCdPrev = strHinCd.Substring(0, CInt(MDL_LZ11_Main.m_Joken.Keta)).Trim
                        End If

                        '変更された商品コードで在庫の残数(ZAN)と今回発生(KON)の絞込み
                        strHinCd = strHinCdPrev
                        ' Group code '' marks the single-list report, where ZAN and KON carry
                        ' GROUP_CD '' and no group test is needed.
                        If PI_GropuCd = "" Then
                            drZan = m_dsTmp.Tables.Item("ZAN").Select("HIN_CD LIKE '" & _
                                                                                strHinCd & "%' AND KANRI_NO = '" & _
                                                                                strKanriNo & "'")
                            drKon = m_dsTmp.Tables.Item("KON").Select("HIN_CD LIKE '" & _
                                                                                strHinCd & "%' AND KANRI_NO = '" & _
                                                                                strKanriNo & "'")
                        Else
                            drZan = m_dsTmp.Tables.Item("ZAN").Select("GROUP_CD = '" & PI_GropuCd & _
                                                                                "' AND HIN_CD LIKE '" & _
                                                                                strHinCd & "%' AND KANRI_NO = '" & _
                                                                                strKanriNo & "'")
                            drKon = m_dsTmp.Tables.Item("KON").Select("GROUP_CD = '" & PI_GropuCd & _
                                                                                "' AND HIN_CD LIKE '" & _
                                                                                strHinCd & "%' AND KANRI_NO = '" & _
                                                                                strKanriNo & "'")
                        End If
                    Else
                        ' A product whose prefix is already summed adds no row of its own but
                        ' still reaches the subtotal check.
                        GoTo HinKeiCheck
                    End If
                Else
                    '商品別抽出
                    If PI_GropuCd = "" Then
                        ' Exact match on product and KANRI_NO. Without TanpinOn both sides carry
                        ' KANRI_NO '', so the match is per product.
                        drZan = m_dsTmp.Tables.Item("ZAN").Select("HIN_CD = '" & strHinCd & _
                                                                              "' AND KANRI_NO = '" & strKanriNo & "'")
                        drKon = m_dsTmp.Tables.Item("KON").Select("HIN_CD = '" & strHinCd & _
                                                                              "' AND KANRI_NO = '" & strKanriNo & "'")
                    Else
                        drZan = m_dsTmp.Tables.Item("ZAN").Select("GROUP_CD = '" & PI_GropuCd & _
                                                                              "' AND HIN_CD = '" & strHinCd & _
                                                                              "' AND KANRI_NO = '" & strKanriNo & "'")
                        drKon = m_dsTmp.Tables.Item("KON").Select("GROUP_CD = '" & PI_GropuCd & _
                                                                              "' AND HIN_CD = '" & strHinCd & _
                                                                              "' AND KANRI_NO = '" & strKanriNo & "'")
                    End If
                End If

                ' NowKei, including its amount, is cleared for every product that gets this far,
                ' before the new sums are built.
                Call InitSurArr(enmKei.NowKei)
                For jj As Integer = 0 To drZan.Length - 1 Step 1
                    m_surZanZen(enmKei.NowKei) += CDec(drZan(jj)("ZAN_SUR"))
                Next
                ' After these loops the closing quantity is opening + purchases + transfers in -
                ' sales - losses - transfers out, using the negated SQL columns. Example: opening
                ' 10, raw sales SUR of -3 (SUR_URI 3) and purchases of 4 give 10 - 3 + 4 = 11.
                For kk As Integer = 0 To drKon.Length - 1 Step 1
                    m_surUri(enmKei.NowKei) += CDec(drKon(kk)("SUR_URI"))
                    m_surMesson(enmKei.NowKei) += CDec(drKon(kk)("SUR_MESSON"))
                    m_surSir(enmKei.NowKei) += CDec(drKon(kk)("SUR_SIR"))
                    m_surNyu(enmKei.NowKei) += CDec(drKon(kk)("SUR_NYU"))
                    m_surSyu(enmKei.NowKei) += CDec(drKon(kk)("SUR_SYU"))
                Next
                '今期在庫数
                m_surZanKon(enmKei.NowKei) = m_surZanZen(enmKei.NowKei) - m_surUri(enmKei.NowKei) - m_surMesson(enmKei.NowKei) + _
                                             m_surSir(enmKei.NowKei) + m_surNyu(enmKei.NowKei) - m_surSyu(enmKei.NowKei)

                '金額計算
                Tanka = 0
                ' Sets m_kinZanKon(NowKei) and returns the unit price; in prefix mode it receives
                ' the prefix as the product code. A failure here ends the whole group build with
                ' -255.
                If SetDr_Tanka_CalcZanKin(PI_GropuCd, strHinCd, drHin(ii), Tanka, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                '帳票に現在の商品設定
                Dim dr As DataRow = dt.NewRow
                dr("GROUP_CD") = PI_GropuCd                                                     'key
                dr("GROUP_NM") = PI_GropuNm                                                     'key
                dr("HIN_CD_HIHYOJI") = strHinCd
                ' With HinNarabi.Km the visible code column shows HIN_KM, while HIN_CD_HIHYOJI
                ' keeps the code that AddDr_HinKei compares.
                dr("HIN_CD") = CStr(IIf(MDL_LZ11_Main.m_Joken.HinJun = HinNarabi.Km, strHinKm, strHinCd))
                dr("HIN_NM") = strHinNm
                dr("KANRI_NO") = strKanriNo
                dr("TANA_HOU_NM") = drHin(ii)("TANA_HOU_NM").ToString.Trim                      '帳票項目（棚卸方法）
                ' A row is added only if every enabled exclusion passes. Jogai_Hassei0 needs some
                ' movement, Jogai_EndZan0 a non-zero closing quantity, and Jogai_All0 any non-zero
                ' quantity. Example: opening 5, no movement and closing 5 is dropped by
                ' Jogai_Hassei0 but kept by the other two.
                dr("TANKA") = Tanka                                                             '単価
                'ZeroUri、ZeroZanKonの条件を満たしていないか判定

                If (MDL_LZ11_Main.m_Joken.Jogai_Hassei0 = False OrElse ( _
                                         m_surUri(enmKei.NowKei) <> 0 OrElse _
                                         m_surMesson(enmKei.NowKei) <> 0 OrElse _
                                         m_surSir(enmKei.NowKei) <> 0 OrElse _
                                         m_surNyu(enmKei.NowKei) <> 0 OrElse _
                                         m_surSyu(enmKei.NowKei) <> 0)) AndAlso _
                  (MDL_LZ11_Main.m_Joken.Jogai_EndZan0 = False OrElse _
                                        m_surZanKon(enmKei.NowKei) <> 0) AndAlso _
                  (MDL_LZ11_Main.m_Joken.Jogai_All0 = False OrElse ( _
                                         m_surZanZen(enmKei.NowKei) <> 0 OrElse _
                                         m_surZanKon(enmKei.NowKei) <> 0 OrElse _
                                         m_surUri(enmKei.NowKei) <> 0 OrElse _
                                         m_surMesson(enmKei.NowKei) <> 0 OrElse _
                                         m_surSir(enmKei.NowKei) <> 0 OrElse _
                                         m_surNyu(enmKei.NowKei) <> 0 OrElse _
                                         m_surSyu(enmKei.NowKei) <> 0)) Then
                    ' Stock-level test after the exclusions. The row is added only if the product
                    ' is found in m_dtM53 and breaches the chosen limit; otherwise control jumps
                    ' past the add.
                    If MDL_LZ11_Main.m_Joken.Zaiko <> ZaikoJotai.NoCheck Then

                        Dim drM53 As DataRow = Nothing
                        ' The key uses the group code as SOUKO_CD in warehouse mode and ''
                        ' otherwise, matching the two shapes of the M53 query.
                        drM53 = m_dtM53.Rows.Find(New Object() {If(MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin, PI_GropuCd, ""), strHinCd})

                        ' Example: KoeOnly with SAIDAI_ZAI 100 keeps a closing quantity of 120 and
                        ' skips 100. WareOnly with SAITEI_ZAI 10 keeps a closing quantity of 5.
                        If drM53 IsNot Nothing Then
                            '与えられた在庫状態に応じて、追加するかどうか（倉庫別です）
                            If MDL_LZ11_Main.m_Joken.Zaiko = ZaikoJotai.KoeOnly AndAlso CDec(drM53("SAIDAI_ZAI")) < m_surZanKon(enmKei.NowKei) Then
                                '最大在庫を越えた
                            ElseIf MDL_LZ11_Main.m_Joken.Zaiko = MDL_LZ11_001.ZaikoJotai.WareOnly AndAlso CDec(drM53("SAITEI_ZAI")) > m_surZanKon(enmKei.NowKei) Then
                                '最小在庫数を割った
                            Else
                                GoTo HinKeiCheck
                            End If
                        Else
                            GoTo HinKeiCheck
                        End If
                    End If
                    ' SetDr_Meisai fills the row and also adds this product into the group total (and
                    ' into HinKei), only for rows that are added.
                    Call SetDr_Meisai(enmKei.NowKei, dr)
                    dt.Rows.Add(dr)
                End If

HinKeiCheck:
                '品群計を印字するかどうかのチェック
                If MDL_LZ11_Main.m_Joken.HinKeiOn Then
                    ' A subtotal is due after the last row of each product code, that is, when the
                    ' next HIN_MST row has another HIN_CD or this is the last row. Rows of one
                    ' product stay adjacent because both sort orders keep equal codes together.
                    If ii = drHin.Length - 1 OrElse (ii <> drHin.Length - 1 AndAlso _
                        CStr(drHin(ii + 1)("HIN_CD")).Trim <> strHinCd) Then
                        If AddDr_HinKei(PI_GropuCd, strHinCd, CStr(drHin(ii)("HIN_RM")).Trim, dt, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                        ' HinKei is cleared even when AddDr_HinKei wrote nothing, so the next
                        ' product's subtotal starts from zero.
                        Call InitSurArr(enmKei.HinKei)
                    End If
                End If
            Next

            ' A group with no added rows stays out of m_ds. Its GrpKei never reaches KaiKei,
            ' because no group-total row calls SetDr_Meisai.
            If dt.Rows.Count <> 0 Then
                '商品群計をdtにAdd
                If PI_GropuCd <> "" Then
                    ' Group-total row, written only in grouped reports; SetDr_Meisai adds GrpKei
                    ' into KaiKei here.
                    Dim dr As DataRow = dt.NewRow
                    dr("GROUP_CD") = PI_GropuCd
                    dr("GROUP_NM") = PI_GropuNm
                    dr("HIN_CD_HIHYOJI") = ""
                    dr("HIN_CD") = ""
                    dr("HIN_NM") = "＊　" & PI_GropuNm & "計　＊"
                    dr("KANRI_NO") = ""
                    Call SetDr_Meisai(enmKei.GrpKei, dr)
                    dt.Rows.Add(dr)
                End If
                ' Tables are appended in group order, and GetData relies on that order when it
                ' puts the grand total into the last table.
                m_ds.Tables.Add(dt)
            End If

            RetCode = 0

        Catch ex As Exception
            Dim stExc As StackFrame
            Dim stTrace As StackTrace = New StackTrace
            stExc = stTrace.GetFrame(0) '今実行しているメソッド

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stExc.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stExc.GetMethod.Name

        End Try
#If DEBUG Then
        Console.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss.fff") & " End " & THIS_METHOD_NAME)
#End If
        Return RetCode
    End Function
    ''' <summary>
    ''' Zeroes one slot, given by its enmKei value, in all eight total arrays.
    ''' </summary>
    Public Sub InitSurArr(ByVal PI_keiIdx As enmKei)

        m_surZanZen(PI_keiIdx) = 0
        m_surZanKon(PI_keiIdx) = 0
        m_surUri(PI_keiIdx) = 0
        m_surMesson(PI_keiIdx) = 0
        m_surSir(PI_keiIdx) = 0
        m_surNyu(PI_keiIdx) = 0
        m_surSyu(PI_keiIdx) = 0
        m_kinZanKon(PI_keiIdx) = 0

    End Sub
    ''' <summary>
    ''' Copies one slot's totals into the row's quantity and amount columns, then rolls the slot
    ''' upward. HinKei and KaiKei rows add into nothing, so no total is counted twice.
    ''' </summary>
    Public Sub SetDr_Meisai(ByVal PI_keiIdx As enmKei, ByRef PO_dr As DataRow)

        PO_dr("SUR_ZAN_ZEN") = m_surZanZen(PI_keiIdx)
        PO_dr("SUR_URI") = m_surUri(PI_keiIdx)
        PO_dr("SUR_MESSON") = m_surMesson(PI_keiIdx)
        PO_dr("SUR_SIR") = m_surSir(PI_keiIdx)
        PO_dr("SUR_NYU") = m_surNyu(PI_keiIdx)
        PO_dr("SUR_SYU") = m_surSyu(PI_keiIdx)
        PO_dr("SUR_ZAN_KON") = m_surZanKon(PI_keiIdx)
        PO_dr("KIN_ZAN_KON") = m_kinZanKon(PI_keiIdx)

        ' Example: a detail row with closing quantity 4 raises GrpKei's closing quantity by 4.
        ' When the group row is written later, the group's whole total moves into KaiKei.
        If (PI_keiIdx = enmKei.NowKei OrElse PI_keiIdx = enmKei.GrpKei) Then
            m_surZanZen(PI_keiIdx + 1) += m_surZanZen(PI_keiIdx)
            m_surUri(PI_keiIdx + 1) += m_surUri(PI_keiIdx)
            m_surMesson(PI_keiIdx + 1) += m_surMesson(PI_keiIdx)
            m_surSir(PI_keiIdx + 1) += m_surSir(PI_keiIdx)
            m_surNyu(PI_keiIdx + 1) += m_surNyu(PI_keiIdx)
            m_surSyu(PI_keiIdx + 1) += m_surSyu(PI_keiIdx)
            m_surZanKon(PI_keiIdx + 1) += m_surZanKon(PI_keiIdx)
            m_kinZanKon(PI_keiIdx + 1) += m_kinZanKon(PI_keiIdx)
        End If

        ' HinKei gathers every detail row.
        If PI_keiIdx = enmKei.NowKei Then
            m_surZanZen(enmKei.HinKei) += m_surZanZen(PI_keiIdx)
            m_surUri(enmKei.HinKei) += m_surUri(PI_keiIdx)
            m_surMesson(enmKei.HinKei) += m_surMesson(PI_keiIdx)
            m_surSir(enmKei.HinKei) += m_surSir(PI_keiIdx)
            m_surNyu(enmKei.HinKei) += m_surNyu(PI_keiIdx)
            m_surSyu(enmKei.HinKei) += m_surSyu(PI_keiIdx)
            m_surZanKon(enmKei.HinKei) += m_surZanKon(PI_keiIdx)
            m_kinZanKon(enmKei.HinKei) += m_kinZanKon(PI_keiIdx)
        End If

    End Sub

    ''' <summary>
    ''' Appends a product subtotal row built from HinKei, but only when the table's last row belongs
    ''' to this group and product code. That means at least one of the product's rows survived the
    ''' filters. Returns 0, or -255 with PO_ErrMsg on an exception.
    ''' </summary>
    Public Function AddDr_HinKei(ByVal PI_GroupCd As String,
                                 ByVal PI_HinCd As String,
                                 ByVal PI_HinRm As String,
                                 ByRef PI_dtNow As DataTable,
                                 ByRef PO_ErrMsg As String) As Integer
        Dim RetCode As Integer
        RetCode = -255

        Try
            PO_ErrMsg = ""

            ' An empty table has nothing to total, so it returns success without a row.
            If PI_dtNow.Rows.Count = 0 Then
                RetCode = 0
                Exit Try
            End If

            Dim drHk As DataRow = PI_dtNow.NewRow
            Dim drPn As DataRow = PI_dtNow.Rows(PI_dtNow.Rows.Count - 1)

            ' Comparing with the last row keeps a subtotal from appearing under a product whose
            ' rows were all filtered out.
            If CStr(drPn("GROUP_CD")).Trim = PI_GroupCd AndAlso _
                CStr(drPn("HIN_CD_HIHYOJI")).Trim = PI_HinCd Then
                drHk("GROUP_CD") = PI_GroupCd
                drHk("GROUP_NM") = drPn("GROUP_NM")
                drHk("HIN_CD_HIHYOJI") = drPn("HIN_CD_HIHYOJI")
                drHk("HIN_CD") = ""
                drHk("HIN_NM") = "＊　" & PI_HinRm & "計　＊"
                drHk("KANRI_NO") = ""
                Call SetDr_Meisai(enmKei.HinKei, drHk)
                PI_dtNow.Rows.Add(drHk)
            End If

            RetCode = 0

        Catch ex As Exception
            Dim stExc As StackFrame
            Dim stTrace As StackTrace = New StackTrace
            stExc = stTrace.GetFrame(0) '今実行しているメソッド

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stExc.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stExc.GetMethod.Name

        End Try
        Return RetCode
    End Function
    ''' <summary>
    ''' Works out the row's unit price and the closing amount in m_kinZanKon(NowKei), chosen by the
    ''' product's valuation label. It reads m_surZanKon(NowKei), so the caller must compute the
    ''' closing quantity first. Amounts priced as unit price × quantity are rounded to zero decimals
    ''' by Com07.COM07_RoundDecimal.
    ''' </summary>
    Public Function SetDr_Tanka_CalcZanKin(ByVal PI_GroupCd As String,
                                           ByVal PI_HinCd As String,
                                           ByRef PI_drHin As DataRow,
                                           ByRef PO_Tanka As Decimal,
                                           ByRef PO_ErrMsg As String) As Integer
        Dim RetCode As Integer
        Dim KngHsuFl As FKDef.genmKngHsuFl
        Dim TanaHouNm As String

        RetCode = -255

        Try

            PO_ErrMsg = ""
            PO_Tanka = 0
            ' KNG_HSU_FL is the rounding mode passed to each unit price × quantity amount below.
            KngHsuFl = CInt(PI_drHin("KNG_HSU_FL"))

            TanaHouNm = PI_drHin("TANA_HOU_NM").ToString
            ' Rows are sorted by date and DATA_LINE_NO descending, so element 0 is the latest
            ' purchase line. With no row, or a zero price, the master ZAIKO_TNK_NUKI is used
            ' instead. Example: price 250 and closing quantity 12 give an amount of 3000.
            If TanaHouNm = "最終仕入" Then
                '最終仕入日
                Dim drSir() As DataRow = m_dsTmp.Tables.Item("LAST_SIR_TANKA").Select("HIN_CD = '" & PI_HinCd & _
                                                                                      "'", "DEN_YMD DESC, DATA_LINE_NO DESC")
                If drSir.Length = 0 OrElse CDec(drSir(0)("TANKA_ZEIOFF")) = 0 Then
                    PO_Tanka = CDec(PI_drHin("ZAIKO_TNK_NUKI"))
                Else
                    PO_Tanka = CDec(drSir(0)("TANKA_ZEIOFF"))
                End If
                '在庫金額 = 単価 * 数量
                m_kinZanKon(enmKei.NowKei) = CDec(Com07.COM07_RoundDecimal(PO_Tanka * m_surZanKon(enmKei.NowKei), 0, KngHsuFl, False))

            ElseIf TanaHouNm = "倉庫別移動平均" Then
                ' Per warehouse in warehouse mode and per product otherwise, matching how
                ' MakeSql_Read_Ruikei grouped the sums.
                Dim drRuikei() As DataRow = Nothing
                If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
                    drRuikei = m_dsTmp.Tables.Item("SOUKO_RUIKEI").Select("SOUKO_CD = '" & PI_GroupCd & "' AND HIN_CD = '" & PI_HinCd & "'", "")
                Else
                    drRuikei = m_dsTmp.Tables.Item("SOUKO_RUIKEI").Select("HIN_CD = '" & PI_HinCd & "'", "")
                End If
                '累計金額
                If drRuikei.Length = 0 OrElse CDec(drRuikei(0)("SUM_SUR")) = 0 OrElse CDec(drRuikei(0)("SUM_ZEIOFF")) = 0 Then
                    ' With no running totals, or a zero sum of quantity or amount, the master
                    ' price is used and the amount is price × closing quantity.
                    PO_Tanka = CDec(PI_drHin("ZAIKO_TNK_NUKI"))
                    m_kinZanKon(enmKei.NowKei) = CDec(Com07.COM07_RoundDecimal(PO_Tanka * m_surZanKon(enmKei.NowKei), 0, KngHsuFl, False))
                Else
                    ' Otherwise the amount is the running ZEIOFF sum itself, not price × closing
                    ' quantity. The price is that sum over the running quantity, rounded to
                    ' FK01.gKetaTANKA_SYOSU_DISP decimals. Example: 1500 over 40 gives an amount
                    ' of 1500 and a price of 37.5.
                    m_kinZanKon(enmKei.NowKei) = CDec(drRuikei(0)("SUM_ZEIOFF"))
                    If CDec(drRuikei(0)("SUM_SUR")) = 0 Then
                        '分母0なら計算しない
                        PO_Tanka = 0
                    Else
                        PO_Tanka = CDec(Com07.COM07_RoundDecimal(CDec(drRuikei(0)("SUM_ZEIOFF")) / CDec(drRuikei(0)("SUM_SUR")),
                                                                 FK01.gKetaTANKA_SYOSU_DISP,
                                                                 Com07.Com07_RoundKbn.UpDown,
                                                                 False))
                    End If
                End If
            Else
                '※在庫単価の場合
                '単品管理の商品（在庫単価もであり得る）
                If CInt(PI_drHin("TANPIN_FL")) = 0 Then
                    ' Products with TANPIN_FL 0 use the master price × closing quantity.
                    PO_Tanka = CDec(PI_drHin("ZAIKO_TNK_NUKI"))
                    '在庫金額 = 単価 * 数量
                    m_kinZanKon(enmKei.NowKei) = CDec(Com07.COM07_RoundDecimal(PO_Tanka * m_surZanKon(enmKei.NowKei), 0, KngHsuFl, False))
                Else
                    ' With TanpinOn each row is one KANRI_NO, and its M57 ZAIKO_KIN becomes the
                    ' unit price; IsNull makes it 0 when no M57 row exists.
                    If MDL_LZ11_Main.m_Joken.TanpinOn Then
                        PO_Tanka = CDec(PI_drHin("ZAIKO_KIN"))
                        '在庫金額 = 単価 * 数量
                        m_kinZanKon(enmKei.NowKei) = CDec(Com07.COM07_RoundDecimal(PO_Tanka * m_surZanKon(enmKei.NowKei), 0, KngHsuFl, False))
                    Else
                        ' Without TanpinOn the row stands for all of the product's single items.
                        ' The amount sums remaining quantity × ZAIKO_KIN over TAPIN_ZAIKO_KIN, and
                        ' the price is that amount over the summed quantity. Example: 2 items at
                        ' 100 and 1 at 130 give an amount of 330 and a price of 110.
                        Dim kinruikei As Decimal = 0
                        Dim surruikei As Decimal = 0
                        Dim drRuikei As DataRow() = Nothing
                        If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
                            drRuikei = m_dsTmp.Tables.Item("TAPIN_ZAIKO_KIN").Select("SOUKO_CD = '" & PI_GroupCd & "' AND HIN_CD = '" & PI_HinCd & "'", "")
                        Else
                            drRuikei = m_dsTmp.Tables.Item("TAPIN_ZAIKO_KIN").Select("HIN_CD = '" & PI_HinCd & "'", "")
                        End If
                        For jj As Integer = 0 To drRuikei.Length - 1 Step 1
                            kinruikei += CDec(drRuikei(jj)("ZAN_SUR")) * CDec(drRuikei(jj)("ZAIKO_KIN"))
                            surruikei += CDec(drRuikei(jj)("ZAN_SUR"))
                        Next
                        '累計金額
                        m_kinZanKon(enmKei.NowKei) = kinruikei
                        '在庫金額　= 単価 * 数量
                        If surruikei = 0 Then
                            ' With no valued single items left, both price and amount stay 0 and
                            ' no division takes place.
                            PO_Tanka = 0
                        Else
                            PO_Tanka = CDec(Com07.COM07_RoundDecimal(kinruikei / surruikei,
                                                                     FK01.gKetaTANKA_SYOSU_DISP,
                                                                     Com07.Com07_RoundKbn.UpDown,
                                                                     False))
                        End If
                    End If
                End If
            End If

            RetCode = 0
        Catch ex As Exception
            Dim stExc As StackFrame
            Dim stTrace As StackTrace = New StackTrace
            stExc = stTrace.GetFrame(0) '今実行しているメソッド

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stExc.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stExc.GetMethod.Name

        End Try

        Return RetCode
    End Function

End Module
