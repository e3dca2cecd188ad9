''' <summary>
''' Builds and runs two T-SQL queries that report on a company's car fleet, and fills named tables
''' in the caller's DataSet. Both report methods put together one large SELECT from subqueries.
''' SubMakeSQL_M57 counts the car units still held at a cutoff date, and SubMakeSQL_D17 totals
''' rental records inside a date range. Both builders read their period and base date from the
''' shared m_Joken value at the moment they are called, so its KikanFr, KikanTo and Base must be set
''' first. GetData_HaitiItiran rewrites KikanFr and KikanTo itself, quarter by quarter. Each report
''' returns 0 on success, or -255 with text in PO_ErrMsg.
''' </summary>
Module MDL_LG06_001
    ''' <summary>
    ''' Names of the DataSet tables the two report methods fill; each method removes its own table
    ''' before filling it again.
    ''' </summary>
    Public Const C_T_JISSEKIHOUKOKU As String = "JissekiHoukoku"
    Public Const C_T_HAITIITIRAN As String = "HaitiItiran"

    ''' <summary>
    ''' Month-day suffixes for the four quarters of a year that starts in April. They are appended
    ''' to a year string to form YYYYMMDD bounds, for example "2023" &amp; "0401" gives "20230401".
    ''' </summary>
    Public Const C_KIKANFR1 As String = "0401"
    Public Const C_KIKANTO1 As String = "0630"
    Public Const C_KIKANFR2 As String = "0701"
    Public Const C_KIKANTO2 As String = "0930"
    Public Const C_KIKANFR3 As String = "1001"
    Public Const C_KIKANTO3 As String = "1231"
    ''' <summary>
    ''' The fourth quarter runs from January to March, so callers append these to the following
    ''' year, not to Nendo itself.
    ''' </summary>
    Public Const C_KIKANFR4 As String = "0101"
    Public Const C_KIKANTO4 As String = "0331"

#Region "Structure"
    ''' <summary>
    ''' The query conditions the SQL builders read. Nendo is a year string, KikanFr and KikanTo are
    ''' date strings compared as text against the table columns, and Base picks which rental date
    ''' column SubMakeSQL_D17 filters on.
    ''' </summary>
    Public Structure Joken
        Dim Nendo As String
        Dim KikanFr As String
        Dim KikanTo As String
        ''' <summary>
        ''' Only SubMakeSQL_D17 reads this field; the unit counts in SubMakeSQL_M57 ignore it.
        ''' </summary>
        Dim Base As enmBase

        ''' <summary>
        ''' Resets every field to empty and Base to OutYmd, so a filter built straight after this
        ''' gets empty date strings.
        ''' </summary>
        Public Sub Initialize()
            Nendo = ""
            KikanFr = ""
            KikanTo = ""
            Base = enmBase.OutYmd
        End Sub
    End Structure
#End Region

#Region "Enum"
    ''' <summary>
    ''' Chooses the rental date that defines "in the period": OutYmd filters on SIYO_OUT_YMD, and
    ''' InYmd filters on SIYO_IN_YMD.
    ''' </summary>
    Public Enum enmBase
        OutYmd = 0
        InYmd = 1
    End Enum
#End Region

    '=========================================================================================
    '   処理概要：実績報告_rev
    '   処理説明：
    '   戻り値　：正常       -> 0
    '             異常・例外 -> -255
    '   備考　　：
    '=========================================================================================
    Public Function GetData_JissekiHoukoku(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Builds a single-row summary. It gets the office count, and for each car type an
        ' end-of-period unit count plus rental count, days, distance and amount. It uses the
        ' period already in m_Joken and does not change it.
        Dim sbSelect As New System.Text.StringBuilder()
        ' Stays -255 unless the fill succeeds, so both the exception path and the GoTo path return
        ' the failure code.
        Dim intRet As Integer = -255

        Try
            '取得処理前に入力メッセージをクリア
            PO_ErrMsg = ""
            '変数初期化
            sbSelect.Length = 0
            'ＳＱＬ文 
            sbSelect.AppendLine("SELECT ")
            ' Every subquery in FROM is an aggregate with no GROUP BY, so each yields exactly one
            ' row, and the comma joins give one result row overall.
            sbSelect.AppendLine(" ISNULL(M20.SUR, 0) AS JIGYOU_SUR, ")

            ' SUM over no matching rows gives NULL, so ISNULL turns an empty period into 0. COUNT
            ' already gives 0, and wrapping it keeps every column the same shape.
            sbSelect.AppendLine(" ISNULL(NORMAL_M52.SUR, 0) AS NORMAL_SUR, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_D17.CNT, 0) AS NORMAL_CNT, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_D17.NISSU, 0) AS NORMAL_NISSU, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_D17.KYORI, 0) AS NORMAL_KYORI, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_D17.KIN, 0) AS NORMAL_KIN, ")
            ' KEI columns count only units flagged as Kei. The non-KEI query has no Kei filter, so
            ' a value such as NORMAL_SUR already includes the NORMAL_KEI_SUR units.
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M52.SUR, 0) AS NORMAL_KEI_SUR, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_D17.CNT, 0) AS NORMAL_KEI_CNT, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_D17.NISSU, 0) AS NORMAL_KEI_NISSU, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_D17.KYORI, 0) AS NORMAL_KEI_KYORI, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_D17.KIN, 0) AS NORMAL_KEI_KIN, ")

            ' Bus has no KEI pair, unlike the other four car types.
            sbSelect.AppendLine(" ISNULL(BUS_M52.SUR, 0) AS BUS_SUR, ")
            sbSelect.AppendLine(" ISNULL(BUS_D17.CNT, 0) AS BUS_CNT, ")
            sbSelect.AppendLine(" ISNULL(BUS_D17.NISSU, 0) AS BUS_NISSU, ")
            sbSelect.AppendLine(" ISNULL(BUS_D17.KYORI, 0) AS BUS_KYORI, ")
            sbSelect.AppendLine(" ISNULL(BUS_D17.KIN, 0) AS BUS_KIN, ")

            sbSelect.AppendLine(" ISNULL(TRUCK_M52.SUR, 0) AS TRUCK_SUR, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_D17.CNT, 0) AS TRUCK_CNT, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_D17.NISSU, 0) AS TRUCK_NISSU, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_D17.KYORI, 0) AS TRUCK_KYORI, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_D17.KIN, 0) AS TRUCK_KIN, ")

            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M52.SUR, 0) AS TRUCK_KEI_SUR, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_D17.CNT, 0) AS TRUCK_KEI_CNT, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_D17.NISSU, 0) AS TRUCK_KEI_NISSU, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_D17.KYORI, 0) AS TRUCK_KEI_KYORI, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_D17.KIN, 0) AS TRUCK_KEI_KIN, ")

            sbSelect.AppendLine(" ISNULL(SPECIAL_M52.SUR, 0) AS SPECIAL_SUR, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_D17.CNT, 0) AS SPECIAL_CNT, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_D17.NISSU, 0) AS SPECIAL_NISSU, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_D17.KYORI, 0) AS SPECIAL_KYORI, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_D17.KIN, 0) AS SPECIAL_KIN, ")

            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M52.SUR, 0) AS SPECIAL_KEI_SUR, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_D17.CNT, 0) AS SPECIAL_KEI_CNT, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_D17.NISSU, 0) AS SPECIAL_KEI_NISSU, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_D17.KYORI, 0) AS SPECIAL_KEI_KYORI, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_D17.KIN, 0) AS SPECIAL_KEI_KIN, ")

            sbSelect.AppendLine(" ISNULL(BIKE_M52.SUR, 0) AS BIKE_SUR, ")
            sbSelect.AppendLine(" ISNULL(BIKE_D17.CNT, 0) AS BIKE_CNT, ")
            sbSelect.AppendLine(" ISNULL(BIKE_D17.NISSU, 0) AS BIKE_NISSU, ")
            sbSelect.AppendLine(" ISNULL(BIKE_D17.KYORI, 0) AS BIKE_KYORI, ")
            sbSelect.AppendLine(" ISNULL(BIKE_D17.KIN, 0) AS BIKE_KIN, ")

            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M52.SUR, 0) AS BIKE_KEI_SUR, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_D17.CNT, 0) AS BIKE_KEI_CNT, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_D17.NISSU, 0) AS BIKE_KEI_NISSU, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_D17.KYORI, 0) AS BIKE_KEI_KYORI, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_D17.KIN, 0) AS BIKE_KEI_KIN ")

            sbSelect.AppendLine("FROM ")
            ' The office count is scoped to the current company code and does not depend on the
            ' period.
            sbSelect.AppendLine("(SELECT ")
            sbSelect.AppendLine(" COUNT(M20.JIGYOU_CD) AS SUR ")
            sbSelect.AppendLine("FROM ")
            sbSelect.AppendLine(" M20_JIGYOUSYO AS M20 ")
            sbSelect.AppendLine("WHERE ")
            ' Single quotes in the company code are doubled so the value stays inside one SQL
            ' string literal; the same quoting is used wherever a value is inlined below.
            sbSelect.AppendLine(" M20.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ) AS M20, ")

            '//標準売上の自動車
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, False) & " ) AS NORMAL_M52, ")
            ' These unit counts use only m_Joken.KikanTo, so they give the fleet held on the last
            ' day of the period, not across it.
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, False) & " ) AS NORMAL_KEI_M52, ")

            '//バスの自動車
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, False) & " ) AS BUS_M52, ")

            '//トラックの自動車
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, False) & " ) AS TRUCK_M52, ")
            ' Same Kei and non-Kei pairing as above; the third argument False asks for one
            ' company-wide count with no office breakdown.
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, False) & " ) AS TRUCK_KEI_M52, ")

            '//特殊車の自動車
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, False) & " ) AS SPECIAL_M52, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, False) & " ) AS SPECIAL_KEI_M52, ")

            '//バイクの自動車
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, False) & " ) AS BIKE_M52, ")
            ' The last M57 subquery ends with a comma because the D17 subqueries follow in the
            ' same FROM list.
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, False) & " ) AS BIKE_KEI_M52, ")

            '//標準売上
            sbSelect.AppendLine("( " & SubMakeSQL_D17(False, FKDef.genmCarSyuFl.Normal) & " ) AS NORMAL_D17, ")
            ' The rental totals use both KikanFr and KikanTo and filter on the date column chosen
            ' by m_Joken.Base.
            sbSelect.AppendLine("( " & SubMakeSQL_D17(True, FKDef.genmCarSyuFl.Normal) & " ) AS NORMAL_KEI_D17, ")

            '//バス
            sbSelect.AppendLine("( " & SubMakeSQL_D17(False, FKDef.genmCarSyuFl.Bus) & " ) AS BUS_D17, ")

            '//トラック
            sbSelect.AppendLine("( " & SubMakeSQL_D17(False, FKDef.genmCarSyuFl.Truck) & " ) AS TRUCK_D17, ")
            ' Truck rentals, split into all trucks and the Kei-flagged subset.
            sbSelect.AppendLine("( " & SubMakeSQL_D17(True, FKDef.genmCarSyuFl.Truck) & " ) AS TRUCK_KEI_D17, ")

            '//特殊車
            sbSelect.AppendLine("( " & SubMakeSQL_D17(False, FKDef.genmCarSyuFl.SpecialCar) & " ) AS SPECIAL_D17, ")
            ' Special-vehicle rentals, split the same way.
            sbSelect.AppendLine("( " & SubMakeSQL_D17(True, FKDef.genmCarSyuFl.SpecialCar) & " ) AS SPECIAL_KEI_D17, ")

            '//バイク
            sbSelect.AppendLine("( " & SubMakeSQL_D17(False, FKDef.genmCarSyuFl.Bike) & " ) AS BIKE_D17, ")
            ' The final FROM item has no trailing comma; the query ends here with no WHERE clause,
            ' because each subquery carries its own filters.
            sbSelect.AppendLine("( " & SubMakeSQL_D17(True, FKDef.genmCarSyuFl.Bike) & " ) AS BIKE_KEI_D17 ")

            'ワークテーブル削除
            Try
                ' Drops any table left by an earlier call. Remove raises when the table does not
                ' exist, so that exception is ignored and a first call still proceeds.
                PO_ds.Tables.Remove(C_T_JISSEKIHOUKOKU)
            Catch ex As Exception
            End Try

            '自動車貸渡ﾃﾞｰﾀ、単品ヘッダーデータ検索
            If FK01.gcnnMain.ExecuteAdapter(sbSelect.ToString, PO_ds, C_T_JISSEKIHOUKOKU) < 0 Then
                ' A negative result from ExecuteAdapter is treated as failure; the jump skips
                ' setting intRet, so -255 is returned with this message.
                PO_ErrMsg = "自動車貸渡ﾃﾞｰﾀ、商品ﾏｽﾀの読み込みに失敗しました"
                GoTo Err4Exit
            End If

            '戻り値の設定
            intRet = 0

        Catch ex As Exception
            '例外処理
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this method, so the message names this module and this method after the
            ' exception text.
            Dim strParentMethodName As String = stFrame.GetMethod.ReflectedType.ToString()
            Dim strMyMethodName As String = stFrame.GetMethod.Name()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & strParentMethodName & vbCrLf & strMyMethodName
        End Try

Err4Exit:
        ' Both the normal path and the GoTo failure path end here with intRet.
        Return intRet

    End Function

    '=========================================================================================
    '   処理概要：稼働動向表
    '   処理説明：
    '   戻り値　：正常       -> 0
    '             異常・例外 -> -255
    '   備考　　：
    '=========================================================================================
    Public Function GetData_HaitiItiran(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Produces one row per office in the company. Each row holds the units held at the end of
        ' each of the four quarters of m_Joken.Nendo, for seven car-type columns. A leading row
        ' with empty codes covers units that have no office. On return, m_Joken.KikanFr and
        ' KikanTo are left at the fourth-quarter values.
        Dim sbSelect As New System.Text.StringBuilder()
        Dim intRet As Integer = -255

        ' CDec below raises on a Nendo that is not numeric; the Catch then turns that into the
        ' -255 return.
        Try
            '取得処理前に入力メッセージをクリア
            PO_ErrMsg = ""
            '変数初期化
            sbSelect.Length = 0
            'ＳＱＬ文 
            sbSelect.AppendLine("SELECT ")
            ' Office code and name come from M20 for the company's offices; the second SELECT
            ' after UNION ALL fills these with empty strings.
            sbSelect.AppendLine(" M20.JIGYOU_CD AS JIGYOU_CD, ")
            sbSelect.AppendLine(" M20.JIGYOU_NM AS JIGYOU_NM, ")

            ' Suffixes 1 to 4 are the quarters; each value is the unit count on that quarter's
            ' last day, and 0 where the office had no matching units.
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_1.SUR, 0) AS NORMAL_SUR1, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_2.SUR, 0) AS NORMAL_SUR2, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_3.SUR, 0) AS NORMAL_SUR3, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_4.SUR, 0) AS NORMAL_SUR4, ")

            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_1.SUR, 0) AS NORMAL_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_2.SUR, 0) AS NORMAL_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_3.SUR, 0) AS NORMAL_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_4.SUR, 0) AS NORMAL_KEI_SUR4, ")

            sbSelect.AppendLine(" ISNULL(BUS_M57_1.SUR, 0) AS BUS_SUR1, ")
            sbSelect.AppendLine(" ISNULL(BUS_M57_2.SUR, 0) AS BUS_SUR2, ")
            sbSelect.AppendLine(" ISNULL(BUS_M57_3.SUR, 0) AS BUS_SUR3, ")
            sbSelect.AppendLine(" ISNULL(BUS_M57_4.SUR, 0) AS BUS_SUR4, ")

            sbSelect.AppendLine(" ISNULL(TRUCK_M57_1.SUR, 0) AS TRUCK_SUR1, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_M57_2.SUR, 0) AS TRUCK_SUR2, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_M57_3.SUR, 0) AS TRUCK_SUR3, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_M57_4.SUR, 0) AS TRUCK_SUR4, ")

            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_1.SUR, 0) AS TRUCK_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_2.SUR, 0) AS TRUCK_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_3.SUR, 0) AS TRUCK_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_4.SUR, 0) AS TRUCK_KEI_SUR4, ")

            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_1.SUR, 0) AS SPECIAL_SUR1, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_2.SUR, 0) AS SPECIAL_SUR2, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_3.SUR, 0) AS SPECIAL_SUR3, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_4.SUR, 0) AS SPECIAL_SUR4, ")

            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_1.SUR, 0) AS SPECIAL_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_2.SUR, 0) AS SPECIAL_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_3.SUR, 0) AS SPECIAL_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_4.SUR, 0) AS SPECIAL_KEI_SUR4, ")

            sbSelect.AppendLine(" ISNULL(BIKE_M57_1.SUR, 0) AS BIKE_SUR1, ")
            sbSelect.AppendLine(" ISNULL(BIKE_M57_2.SUR, 0) AS BIKE_SUR2, ")
            sbSelect.AppendLine(" ISNULL(BIKE_M57_3.SUR, 0) AS BIKE_SUR3, ")
            sbSelect.AppendLine(" ISNULL(BIKE_M57_4.SUR, 0) AS BIKE_SUR4, ")

            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_1.SUR, 0) AS BIKE_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_2.SUR, 0) AS BIKE_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_3.SUR, 0) AS BIKE_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_4.SUR, 0) AS BIKE_KEI_SUR4 ")

            sbSelect.AppendLine("FROM ")
            ' M20 drives the rows, so an office with no units still appears with zeros. Units
            ' whose office code is not in M20 are not counted in any office row.
            sbSelect.AppendLine(" M20_JIGYOUSYO AS M20 ")

            ' SubMakeSQL_M57 reads m_Joken when called, so the period must be set before each
            ' group of joins. With Nendo "2023" this gives a KikanTo of "20230630".
            With m_Joken
                .KikanFr = .Nendo & C_KIKANFR1
                .KikanTo = .Nendo & C_KIKANTO1
            End With
            ' With the third argument True, the subquery returns one count per SYOZOKU_JIGYOU_CD,
            ' which is joined on the office code here.
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_M57_1.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_KEI_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_KEI_M57_1.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True) & " ) AS BUS_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BUS_M57_1.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_M57_1.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_KEI_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_KEI_M57_1.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_M57_1.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_KEI_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_KEI_M57_1.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_M57_1.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_KEI_M57_1 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_KEI_M57_1.JIGYOU_CD ")

            ' Second quarter: with Nendo "2023" the cutoff becomes "20230930".
            With m_Joken
                .KikanFr = .Nendo & C_KIKANFR2
                .KikanTo = .Nendo & C_KIKANTO2
            End With
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_M57_2.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_KEI_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_KEI_M57_2.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True) & " ) AS BUS_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BUS_M57_2.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_M57_2.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_KEI_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_KEI_M57_2.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_M57_2.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_KEI_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_KEI_M57_2.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_M57_2.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_KEI_M57_2 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_KEI_M57_2.JIGYOU_CD ")

            ' Third quarter: with Nendo "2023" the cutoff becomes "20231231".
            With m_Joken
                .KikanFr = .Nendo & C_KIKANFR3
                .KikanTo = .Nendo & C_KIKANTO3
            End With
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_M57_3.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_KEI_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_KEI_M57_3.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True) & " ) AS BUS_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BUS_M57_3.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_M57_3.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_KEI_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_KEI_M57_3.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_M57_3.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_KEI_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_KEI_M57_3.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_M57_3.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_KEI_M57_3 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_KEI_M57_3.JIGYOU_CD ")

            With m_Joken
                ' In VB + binds tighter than &, so "2023" becomes 2024 before the suffix is
                ' appended, giving "20240101" and "20240331" for the January to March quarter.
                .KikanFr = CDec(.Nendo) + 1 & C_KIKANFR4
                .KikanTo = CDec(.Nendo) + 1 & C_KIKANTO4
            End With
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_M57_4.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True) & " ) AS NORMAL_KEI_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = NORMAL_KEI_M57_4.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True) & " ) AS BUS_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BUS_M57_4.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_M57_4.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True) & " ) AS TRUCK_KEI_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = TRUCK_KEI_M57_4.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_M57_4.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True) & " ) AS SPECIAL_KEI_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = SPECIAL_KEI_M57_4.JIGYOU_CD ")

            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_M57_4.JIGYOU_CD ")
            sbSelect.AppendLine("LEFT JOIN ( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True) & " ) AS BIKE_KEI_M57_4 ON ")
            sbSelect.AppendLine(" M20.JIGYOU_CD = BIKE_KEI_M57_4.JIGYOU_CD ")

            sbSelect.AppendLine("WHERE ")
            ' Offices with an empty code are left out, so the only empty-code row in the result is
            ' the one from the second SELECT.
            sbSelect.AppendLine(" M20.JIGYOU_CD <> '' AND ")
            sbSelect.AppendLine(" M20.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            '----------------------------------------------------------------
            sbSelect.AppendLine("UNION ALL ")
            '----------------------------------------------------------------
            sbSelect.AppendLine("SELECT ")
            ' The second SELECT must list the same columns in the same order as the first for
            ' UNION ALL.
            sbSelect.AppendLine(" '' AS JIGYOU_CD, ")
            sbSelect.AppendLine(" '' AS JIGYOU_NM, ")

            sbSelect.AppendLine(" ISNULL(NORMAL_M57_1.SUR, 0) AS NORMAL_SUR1, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_2.SUR, 0) AS NORMAL_SUR2, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_3.SUR, 0) AS NORMAL_SUR3, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_M57_4.SUR, 0) AS NORMAL_SUR4, ")

            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_1.SUR, 0) AS NORMAL_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_2.SUR, 0) AS NORMAL_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_3.SUR, 0) AS NORMAL_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(NORMAL_KEI_M57_4.SUR, 0) AS NORMAL_KEI_SUR4, ")

            sbSelect.AppendLine(" ISNULL(BUS_M57_1.SUR, 0) AS BUS_SUR1, ")
            sbSelect.AppendLine(" ISNULL(BUS_M57_2.SUR, 0) AS BUS_SUR2, ")
            sbSelect.AppendLine(" ISNULL(BUS_M57_3.SUR, 0) AS BUS_SUR3, ")
            sbSelect.AppendLine(" ISNULL(BUS_M57_4.SUR, 0) AS BUS_SUR4, ")

            sbSelect.AppendLine(" ISNULL(TRUCK_M57_1.SUR, 0) AS TRUCK_SUR1, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_M57_2.SUR, 0) AS TRUCK_SUR2, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_M57_3.SUR, 0) AS TRUCK_SUR3, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_M57_4.SUR, 0) AS TRUCK_SUR4, ")

            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_1.SUR, 0) AS TRUCK_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_2.SUR, 0) AS TRUCK_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_3.SUR, 0) AS TRUCK_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(TRUCK_KEI_M57_4.SUR, 0) AS TRUCK_KEI_SUR4, ")

            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_1.SUR, 0) AS SPECIAL_SUR1, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_2.SUR, 0) AS SPECIAL_SUR2, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_3.SUR, 0) AS SPECIAL_SUR3, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_M57_4.SUR, 0) AS SPECIAL_SUR4, ")

            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_1.SUR, 0) AS SPECIAL_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_2.SUR, 0) AS SPECIAL_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_3.SUR, 0) AS SPECIAL_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(SPECIAL_KEI_M57_4.SUR, 0) AS SPECIAL_KEI_SUR4, ")

            sbSelect.AppendLine(" ISNULL(BIKE_M57_1.SUR, 0) AS BIKE_SUR1, ")
            sbSelect.AppendLine(" ISNULL(BIKE_M57_2.SUR, 0) AS BIKE_SUR2, ")
            sbSelect.AppendLine(" ISNULL(BIKE_M57_3.SUR, 0) AS BIKE_SUR3, ")
            sbSelect.AppendLine(" ISNULL(BIKE_M57_4.SUR, 0) AS BIKE_SUR4, ")

            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_1.SUR, 0) AS BIKE_KEI_SUR1, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_2.SUR, 0) AS BIKE_KEI_SUR2, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_3.SUR, 0) AS BIKE_KEI_SUR3, ")
            sbSelect.AppendLine(" ISNULL(BIKE_KEI_M57_4.SUR, 0) AS BIKE_KEI_SUR4 ")

            sbSelect.AppendLine("FROM ")
            ' The period is reset to the first quarter because the shared m_Joken was left at
            ' fourth-quarter values by the joins above.
            With m_Joken
                .KikanFr = .Nendo & C_KIKANFR1
                .KikanTo = .Nendo & C_KIKANTO1
            End With
            ' Passing False as the fourth argument restricts the count to units whose
            ' SYOZOKU_JIGYOU_CD is empty. It gives one ungrouped row, so these subqueries combine
            ' into a single row by comma joins.
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_M57_1, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_KEI_M57_1, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True, False) & " ) AS BUS_M57_1, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_M57_1, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_KEI_M57_1, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_M57_1, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_KEI_M57_1, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_M57_1, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_KEI_M57_1, ")

            With m_Joken
                .KikanFr = .Nendo & C_KIKANFR2
                .KikanTo = .Nendo & C_KIKANTO2
            End With
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_M57_2, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_KEI_M57_2, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True, False) & " ) AS BUS_M57_2, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_M57_2, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_KEI_M57_2, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_M57_2, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_KEI_M57_2, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_M57_2, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_KEI_M57_2, ")

            With m_Joken
                .KikanFr = .Nendo & C_KIKANFR3
                .KikanTo = .Nendo & C_KIKANTO3
            End With
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_M57_3, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_KEI_M57_3, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True, False) & " ) AS BUS_M57_3, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_M57_3, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_KEI_M57_3, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_M57_3, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_KEI_M57_3, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_M57_3, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_KEI_M57_3, ")

            With m_Joken
                ' Same next-year rule as the first SELECT. After this block m_Joken keeps these
                ' values when the method returns.
                .KikanFr = CDec(.Nendo) + 1 & C_KIKANFR4
                .KikanTo = CDec(.Nendo) + 1 & C_KIKANTO4
            End With
            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_M57_4, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Normal, True, False) & " ) AS NORMAL_KEI_M57_4, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bus, True, False) & " ) AS BUS_M57_4, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_M57_4, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Truck, True, False) & " ) AS TRUCK_KEI_M57_4, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_M57_4, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.SpecialCar, True, False) & " ) AS SPECIAL_KEI_M57_4, ")

            sbSelect.AppendLine("( " & SubMakeSQL_M57(False, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_M57_4, ")
            sbSelect.AppendLine("( " & SubMakeSQL_M57(True, FKDef.genmCarSyuFl.Bike, True, False) & " ) AS BIKE_KEI_M57_4 ")

            sbSelect.AppendLine("ORDER BY ")
            ' An empty string sorts before any non-empty code, so the row for units without an
            ' office comes first and the office rows follow in code order.
            sbSelect.AppendLine(" JIGYOU_CD ASC ")

            'ワークテーブル削除
            Try
                ' Same removal as in the other report: an absent table raises, and the exception
                ' is ignored.
                PO_ds.Tables.Remove(C_T_HAITIITIRAN)
            Catch ex As Exception
            End Try

            '事業所ﾏｽﾀ、単品ﾏｽﾀ検索
            If FK01.gcnnMain.ExecuteAdapter(sbSelect.ToString, PO_ds, C_T_HAITIITIRAN) < 0 Then
                ' Failure from ExecuteAdapter leaves intRet at -255 and jumps past the success
                ' assignment.
                PO_ErrMsg = "事業所ﾏｽﾀ、単品ﾏｽﾀの読み込みに失敗しました"
                GoTo Err4Exit
            End If

            '戻り値の設定
            intRet = 0

        Catch ex As Exception
            '例外処理
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 is this method, so the message gives this module and this method name.
            Dim strParentMethodName As String = stFrame.GetMethod.ReflectedType.ToString()
            Dim strMyMethodName As String = stFrame.GetMethod.Name()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & strParentMethodName & vbCrLf & strMyMethodName
        End Try

Err4Exit:
        Return intRet

    End Function

    '=========================================================================================
    '   処理概要：関数編集処理
    '   処理説明：
    '   戻り値　：SQL文
    '   備考　　：
    '=========================================================================================
    Public Function SubMakeSQL_M57(ByVal PI_KeiFl As Boolean, ByVal PI_CarSyuFl As FKDef.genmCarSyuFl, Optional ByVal PI_SyukeiJigyouFl As Boolean = False, Optional ByVal PI_JigyouFl As Boolean = True) As String

        ' Returns a SELECT that counts car units of one type held on m_Joken.KikanTo. Per office
        ' when both PI_SyukeiJigyouFl and PI_JigyouFl are True, only units with no office when
        ' PI_JigyouFl is False, and otherwise one count for the whole company. PI_KeiFl narrows
        ' the count to Kei-flagged units.
        Dim sbSelect As New System.Text.StringBuilder()
        Dim strSQL As String = ""

        '変数初期化
        sbSelect.Length = 0
        'ＳＱＬ文 
        sbSelect.AppendLine("SELECT ")

        ' The office column and the GROUP BY below use the same condition; each needs the other
        ' for the SQL to be valid.
        If PI_SyukeiJigyouFl And PI_JigyouFl Then
            sbSelect.AppendLine(" M57.SYOZOKU_JIGYOU_CD AS JIGYOU_CD, ")
        End If
        ' Counts M57 rows that pass the filters; grouped queries give no row for an office with
        ' none, which callers turn into 0 with ISNULL.
        sbSelect.AppendLine(" COUNT(M57.HIN_CD) AS SUR ")

        sbSelect.AppendLine("FROM ")
        sbSelect.AppendLine(" M57_TANPIN AS M57 ")

        ' The WHERE test on M52.KIZAI_FL below drops M57 rows with no matching M52 item, so only
        ' units whose item is a car are counted.
        sbSelect.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        sbSelect.AppendLine("  M52.HIN_CD = M57.HIN_CD AND ")
        sbSelect.AppendLine("  M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

        sbSelect.AppendLine("WHERE ")
        sbSelect.AppendLine(" M52.KIZAI_FL = " & CInt(FKDef.genmKizaiFl.Car) & " AND ")
        ' A unit counts if it was acquired on or before the cutoff. With cutoff "20230630", a
        ' SYUTOKU_YMD of "20230630" counts and "20230701" does not.
        sbSelect.AppendLine(" M57.SYUTOKU_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
        ' It must also still be held after the cutoff. An empty JOKYAKU_YMD means not disposed,
        ' and a date equal to the cutoff excludes the unit.
        sbSelect.AppendLine(" (M57.JOKYAKU_YMD > '" & Replace(m_Joken.KikanTo, "'", "''") & "' OR M57.JOKYAKU_YMD = '') AND ")
        ' Units with no office are selected here; in that mode the query has no office column and
        ' no GROUP BY.
        If PI_JigyouFl = False Then
            sbSelect.AppendLine(" M57.SYOZOKU_JIGYOU_CD = '' AND ")
        End If
        ' Without this filter the count covers Kei and non-Kei units together.
        If PI_KeiFl Then
            sbSelect.AppendLine(" M57.CAR_KEI_FL = " & CInt(FKDef.genmCarKeiFl.Kei) & " AND ")
        End If
        sbSelect.AppendLine(" M57.CAR_SYU_FL = " & CInt(PI_CarSyuFl) & " AND ")
        sbSelect.AppendLine(" M57.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

        ' Grouping by office yields one row per office code that has units, including an empty
        ' code if such units exist.
        If PI_SyukeiJigyouFl And PI_JigyouFl Then
            sbSelect.AppendLine("GROUP BY ")
            sbSelect.AppendLine(" M57.SYOZOKU_JIGYOU_CD ")
        End If

        strSQL = sbSelect.ToString
        SubMakeSQL_M57 = strSQL

    End Function

    '=========================================================================================
    '   処理概要：関数編集処理
    '   処理説明：
    '   戻り値　：SQL文
    '   備考　　：
    '=========================================================================================
    Public Function SubMakeSQL_D17(ByVal PI_Kei As Boolean, ByVal PI_CarSyuFl As FKDef.genmCarSyuFl) As String

        ' Returns a one-row SELECT for rentals of one car type in the m_Joken period. It gives a
        ' count, total rental days, total distance and total amount. PI_Kei narrows the totals to
        ' Kei-flagged units, and m_Joken.Base chooses whether the out date or the in date must
        ' fall in the period.
        Dim sbSelect As New System.Text.StringBuilder()
        Dim strSQL As String = ""

        '変数初期化
        sbSelect.Length = 0
        'ＳＱＬ文 
        sbSelect.AppendLine("SELECT ")
        ' No GROUP BY, so exactly one row is returned even when nothing matches; the sums are then
        ' NULL, and callers wrap them in ISNULL.
        sbSelect.AppendLine(" COUNT(D17.DATA_NO) AS CNT,")
        sbSelect.AppendLine(" SUM(CASE WHEN")
        ' Days are counted only when both dates are present; a rental missing either date adds 0
        ' days but still counts in CNT.
        sbSelect.AppendLine("   ISNULL(D17.SIYO_OUT_YMD, '') <> '' AND ISNULL(D17.SIYO_IN_YMD, '') <> '' THEN ")
        ' Counting is inclusive: out "20230401" and in "20230403" gives a difference of 2, plus 1,
        ' so 3 days. A same-day rental gives 1.
        sbSelect.AppendLine("    DATEDIFF(DAY, CAST(D17.SIYO_OUT_YMD AS DATE), CAST(D17.SIYO_IN_YMD AS DATE))+1 ")
        sbSelect.AppendLine("   ELSE 0 ")
        sbSelect.AppendLine("  END) AS NISSU,")
        sbSelect.AppendLine(" SUM(D17.SIYO_DIFF_KYORI) AS KYORI,")
        ' The three amount parts are added per row before summing, so a row where any part is NULL
        ' adds nothing to KIN.
        sbSelect.AppendLine(" SUM(D17.KIN_KIHON_KIN+D17.KIN_OVER_KIN+D17.KIN_OVERKM_KIN) AS KIN")
        sbSelect.AppendLine("FROM ")
        sbSelect.AppendLine(" D17_CAR_RENT AS D17 ")
        ' The inner join keeps only rentals whose item exists in M52 for this company; the item
        ' links the rental to its unit row in M57.
        sbSelect.AppendLine("INNER JOIN M52_HIN AS M52 ON ")
        sbSelect.AppendLine("M52.HIN_CD = D17.KASI_HIN_CD AND ")
        sbSelect.AppendLine("M52.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
        ' The filters on M57.CAR_SYU_FL and CAR_KEI_FL below reject rentals with no matching M57
        ' row, so only rentals tied to a unit of the requested type are totalled.
        sbSelect.AppendLine("LEFT JOIN M57_TANPIN AS M57 ON ")
        sbSelect.AppendLine("M57.HIN_CD = M52.HIN_CD AND ")
        sbSelect.AppendLine("M57.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
        sbSelect.AppendLine("WHERE ")
        If m_Joken.Base = enmBase.OutYmd Then
            ' Both bounds are inclusive string comparisons. With "20230401" to "20230630", a
            ' rental out on "20230630" is included.
            sbSelect.AppendLine(" D17.SIYO_OUT_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
            sbSelect.AppendLine(" D17.SIYO_OUT_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
        Else
            ' With InYmd the same inclusive range applies to the return date instead, so a rental
            ' not yet returned with no SIYO_IN_YMD never falls in range.
            sbSelect.AppendLine(" D17.SIYO_IN_YMD >= '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
            sbSelect.AppendLine(" D17.SIYO_IN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
        End If
        ' The Kei filter is added only for the Kei variant; otherwise Kei and non-Kei rentals are
        ' totalled together.
        If PI_Kei Then
            sbSelect.AppendLine(" M57.CAR_KEI_FL = " & CInt(FKDef.genmCarKeiFl.Kei) & " AND ")
        End If
        sbSelect.AppendLine(" M52.KIZAI_FL = " & CInt(FKDef.genmKizaiFl.Car) & " AND ")
        sbSelect.AppendLine(" M57.CAR_SYU_FL = " & CInt(PI_CarSyuFl) & " AND ")
        ' The company filter is applied to D17 here; the joins above apply it to M52 and M57
        ' separately.
        sbSelect.AppendLine(" D17.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

        strSQL = sbSelect.ToString

        SubMakeSQL_D17 = strSQL

    End Function


End Module
