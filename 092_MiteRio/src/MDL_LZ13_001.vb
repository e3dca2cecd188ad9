' Builds the rows of a stock movement report: for each product, or each product and management
' number, the balance carried into the period, the period's movements by category and the closing
' balance, with product, group and grand totals. GetData loads the product list (HIN_MST), the
' carried-over balances (ZAN) and the period movements (KON) into m_dsTmp. By report type it also
' loads a warehouse or product-class list (GROUP) and the M53 stock limits. It then calls
' MakeDt_HyojiGroup once per group, which sums the matching ZAN and KON rows into the shared
' quantity arrays, applies the exclusion filters and writes rows through SetDr_Meisai.
' SetDr_Meisai rolls each level into the next. Each group becomes its own table in m_ds, and the
' grand total row goes at the end of the last table. MakeDt_HyojiGroup only works while GetData is
' running, because GetData disposes m_dsTmp in its Finally block.
Option Explicit On

''' <summary>
''' Each of the ten private Decimal arrays declared below has four slots indexed by enmKei, so one
''' quantity category is tracked at four levels at once. InitSurArr zeroes one level across all ten
''' arrays. SetDr_Meisai copies one level into a DataRow and adds it into a higher level. The order
''' of these two calls therefore decides what each total contains.
''' </summary>
Module MDL_LZ13_001

    ''' <summary> データセット（最終） </summary>
    Public m_ds As New DataSet
    ''' <summary> データセット（計算用） </summary>
    Public m_dsTmp As New DataSet
    ''' <summary> 倉庫別商品在庫マスタ </summary>
    Public m_dtM53 As New DataTable

    ''' <summary> 出力用データテーブル </summary>
    Public m_dtShow As New DataTable

    ''' <summary> 条件用SQL </summary>
    Public m_JokenSql As New System.Text.StringBuilder

    ''' <summary>
    ''' 繰越残高数（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surZanZen(3) As Decimal

    ''' <summary>
    ''' 今回残高数（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surZanKon(3) As Decimal

    ''' <summary>
    ''' 今回数量_売上(連動)（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surUriRen(3) As Decimal

    ''' <summary>
    ''' 今回数量_売上(売上)（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surUriUri(3) As Decimal

    ''' <summary>
    ''' 今回数量_検収引取（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surKensyu(3) As Decimal

    ''' <summary>
    ''' 今回数量_滅失全損（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surMesson(3) As Decimal

    ''' <summary>
    ''' 今回数量(仕入)（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surSir(3) As Decimal

    ''' <summary>
    ''' 今回数量_入庫（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surNyu(3) As Decimal

    ''' <summary>
    ''' 今回数量_出庫（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surSyu(3) As Decimal

    ''' <summary>
    ''' 今回数量_未整備（数量計算用:計,グループ計,合計）
    ''' </summary>
    Private m_surKonMiseibi(3) As Decimal

    ''' <summary>
    ''' These are the slot indexes for the shared quantity arrays. NowKei is filled per product row
    ''' in MakeDt_HyojiGroup, HinKei feeds the product subtotal row written by AddDr_HinKei, GrpKei
    ''' feeds the group total row, and KaiKei feeds the grand total row that GetData appends.
    ''' SetDr_Meisai moves to the next level by adding one to the index, so NowKei 1 rolls into
    ''' GrpKei 2 and GrpKei 2 into KaiKei 3.
    ''' </summary>
    Public Enum enmKei
        HinKei = 0
        NowKei = 1
        GrpKei = 2
        KaiKei = 3
    End Enum

    ''' <summary>
    ''' 帳票出力条件構造体
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Sets the defaults: a product report with management-number detail and product subtotals
        ''' on, empty code, class, warehouse, prefix and period strings, no stock-limit check and no
        ''' zero-row exclusion. Only the Jisya warehouse class is selected. Because one class flag
        ''' is False, the SQL builders add a SOUKO_KBN filter under these defaults.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.Hin
            TanpinOn = True
            HinKeiOn = True
            KikanFr = ""
            KikanTo = ""
            HinCdFr = ""
            HinCdTo = ""
            BnrCd = ""
            HinJun = HinNarabi.Cd
            SoukoCd = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            Keta = ""
            Zaiko = ZaikoJotai.NoCheck
            Jogai_Hassei0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = False
            SoukoKbn_Jisya = True
            SoukoKbn_ZaikoNotNeed = False
            SoukoKbn_Azuke = False
            SoukoKbn_Azukari = False
            ZaikoYou_All = False
        End Sub

        ''' <summary>
        ''' Chooses the grouping. Hin produces one ungrouped table, SoukoHin one table per M50_SOUKO
        ''' warehouse, and Bnr1Hin one table per M51_HIN_BNR class. It also decides which column the
        ''' queries return as GROUP_CD.
        ''' </summary>
        Public Tyohyo As TyohyoSyu
        ''' <summary>
        ''' When True, product rows are split by M57_TANPIN management number (KANRI_NO), and the
        ''' queries keep KANRI_NO apart. Detail rows also feed the product subtotal, and GetData
        ''' clears Keta.
        ''' </summary>
        Public TanpinOn As Boolean
        ''' <summary>
        ''' When True, a subtotal row is attempted after the last row of each product code.
        ''' AddDr_HinKei writes it only if a detail row of that product was the last row added.
        ''' </summary>
        Public HinKeiOn As Boolean
        ''' <summary>
        ''' Period start, compared as a string against DEN_YMD or INOUT_YMD. The balance query takes
        ''' dates before it, and the movement query takes dates from it through KikanTo inclusive.
        ''' </summary>
        Public KikanFr As String
        Public KikanTo As String
        Public HinCdFr As String
        Public HinCdTo As String
        Public BnrCd As String
        Public HinJun As HinNarabi
        Public SoukoCd As String
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        ''' <summary>
        ''' Prefix length held as a string. When it is not empty, products are merged by the first
        ''' Keta characters of HIN_CD, and ZAN and KON rows are matched with LIKE on that prefix.
        ''' </summary>
        Public Keta As String
        ''' <summary>
        ''' Any value other than NoCheck loads M53_SOUKO_HIN and keeps only rows whose closing
        ''' balance breaks the chosen limit.
        ''' </summary>
        Public Zaiko As ZaikoJotai
        ''' <summary>
        ''' These switches are checked per detail row in MakeDt_HyojiGroup. Jogai_Hassei0 drops rows
        ''' whose seven movement sums are all zero, Jogai_EndZan0 drops rows with a zero closing
        ''' balance, and Jogai_All0 drops rows where every figure, including balances and the
        ''' unserviced count, is zero.
        ''' </summary>
        Public Jogai_Hassei0 As Boolean
        Public Jogai_EndZan0 As Boolean
        Public Jogai_All0 As Boolean
        ''' <summary>
        ''' Warehouse class selection. While all four flags are True, no SOUKO_KBN filter is added.
        ''' Otherwise the True ones are ORed into one condition in the balance, movement and
        ''' warehouse queries.
        ''' </summary>
        Public SoukoKbn_Jisya As Boolean
        Public SoukoKbn_ZaikoNotNeed As Boolean
        Public SoukoKbn_Azuke As Boolean
        Public SoukoKbn_Azukari As Boolean
        ''' <summary>
        ''' When False, only products whose M52.ZAIKO_YOUHI equals genmZaikoYouhi.Need are read into
        ''' the product list and the balance query.
        ''' </summary>
        Public ZaikoYou_All As Boolean
    End Structure

    ''' <summary>
    ''' Besides the grouping, the report type decides how M53 limits are looked up: per warehouse
    ''' for SoukoHin, or summed over warehouses for Hin and Bnr1Hin.
    ''' </summary>
    Public Enum TyohyoSyu
        ''' <summary>
        ''' 商品別帳表
        ''' </summary>
        Hin = 0

        ''' <summary>
        ''' 倉庫商品別帳表
        ''' </summary>
        SoukoHin

        ''' <summary>
        ''' グループ1別商品
        ''' </summary>
        Bnr1Hin
    End Enum

    Public Enum HidukeSentaku

        ''' <summary>
        ''' 伝票日付
        ''' </summary>
        DenYmd = 0

        ''' <summary>
        ''' 入出庫予定日
        ''' </summary>
        HaitYme

    End Enum

    ''' <summary>
    ''' Sort order for product rows. With Km, rows are sorted by HIN_KM and the HIN_CD output column
    ''' shows HIN_KM. HIN_CD_HIHYOJI still carries the code that is used for matching and subtotals.
    ''' </summary>
    Public Enum HinNarabi
        ''' <summary>
        ''' 商品C
        ''' </summary>
        Cd = 0

        ''' <summary>
        ''' 商品K
        ''' </summary>
        Km
    End Enum

    ''' <summary>
    ''' WareOnly keeps rows whose closing balance is below SAITEI_ZAI, and KoeOnly keeps rows whose
    ''' closing balance is above SAIDAI_ZAI. The M53 query reads only rows whose matching limit is
    ''' nonzero, and a product with no M53 row is dropped.
    ''' </summary>
    Public Enum ZaikoJotai
        ''' <summary>
        ''' 最低在庫
        ''' </summary>
        WareOnly = 0

        ''' <summary>
        ''' 最高在庫
        ''' </summary>
        KoeOnly

        ''' <summary>
        ''' 不問
        ''' </summary>
        NoCheck

    End Enum

    ''' <summary>
    ''' データセットへの格納処理
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New System.Text.StringBuilder

        ' Returns 0 on success, and -255 on any failure with PO_ErrMsg holding the reason. The
        ' result rows are left in m_ds. Each early Exit Function leaves -255 in place.
        GetData = -255

        Try
            PO_ErrMsg = ""

            ' Fresh datasets are made on each call, so tables from a previous run are not mixed
            ' into this one. m_dsTmp holds the raw query results only until the Finally block
            ' disposes it.
            m_ds = New DataSet()
            m_dsTmp = New DataSet()
            ' Prefix merging and management-number detail exclude each other, so with TanpinOn the
            ' prefix length is cleared.
            If m_Joken.TanpinOn = True Then
                m_Joken.Keta = ""
            End If

            ' All four total levels start at zero here. GrpKei and HinKei are reset again inside
            ' the loops, but KaiKei is reset only here.
            Call InitSurArr(enmKei.NowKei)
            Call InitSurArr(enmKei.HinKei)
            Call InitSurArr(enmKei.GrpKei)
            Call InitSurArr(enmKei.KaiKei)

            '◆商品マスタ
            If gcnnMain.ExecuteAdapter(MakeSql_ReadHin(), m_dsTmp, "HIN_MST") < 0 Then
                ' A negative result from ExecuteAdapter counts as a failed read, and the function
                ' leaves with -255 and this message. The three reads fill HIN_MST, ZAN and KON,
                ' and MakeDt_HyojiGroup later selects from those tables by name.
                PO_ErrMsg = "読み込みに失敗しました（商品マスタ）"
                Exit Function
            End If

            '◆繰越残高数
            If gcnnMain.ExecuteAdapter(MakeSql_ReadZenZan(), m_dsTmp, "ZAN") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（繰越残高数）"
                Exit Function
            End If

            '◆今回数量
            If gcnnMain.ExecuteAdapter(MakeSql_ReadHassei(), m_dsTmp, "KON") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（今回数量）"
                Exit Function
            End If

            ' Only the grouped reports load a GROUP table. Both builders alias their columns as
            ' GROUP_CD and GROUP_NM, so the loop below reads either table the same way.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.SoukoHin
                    If gcnnMain.ExecuteAdapter(MakeSql_Read_M50_SOUKO(), m_dsTmp, "GROUP") < 0 Then
                        PO_ErrMsg = "倉庫マスタの読み込みに失敗しました"
                        Exit Function
                    End If
                Case TyohyoSyu.Bnr1Hin
                    If gcnnMain.ExecuteAdapter(MakeSql_Read_M51_HIN_BNR(), m_dsTmp, "GROUP") < 0 Then
                        PO_ErrMsg = "商品分類マスタの読み込みに失敗しました"
                        Exit Function
                    End If
            End Select

            ' The M53 limits are read only when a stock check is requested. m_dtM53 keeps a
            ' reference to that table for the Rows.Find calls in MakeDt_HyojiGroup.
            If m_Joken.Zaiko <> ZaikoJotai.NoCheck Then
                If gcnnMain.ExecuteAdapter(MakeSql_Read_M53_SOUKO_HIN(), m_dsTmp, "M53") < 0 Then
                    PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました"
                    Exit Function
                End If
                m_dtM53 = m_dsTmp.Tables("M53")
                ' The two-column key lets Rows.Find look up a limit by warehouse and product. For
                ' the non-warehouse reports the query returns SOUKO_CD as an empty string, and
                ' MakeDt_HyojiGroup passes the same empty string as the first key.
                With m_dtM53
                    .PrimaryKey = New DataColumn() _
                        {.Columns("SOUKO_CD"), .Columns("HIN_CD")}
                End With
            End If

            '◆ 表示用データテーブルの作成
            m_dtShow = New DataTable
            ' This table is only a schema template. MakeDt_HyojiGroup clones it for each group
            ' table, so a column added here appears in every output table. SetDr_Meisai fills the
            ' quantity columns by name.
            With m_dtShow
                .Columns.Add("GROUP_CD", GetType(String))
                .Columns.Add("GROUP_NM", GetType(String))
                .Columns.Add("HIN_CD_HIHYOJI", GetType(String))
                .Columns.Add("HIN_CD", GetType(String))
                .Columns.Add("HIN_NM", GetType(String))
                .Columns.Add("KANRI_NO", GetType(String))
                .Columns.Add("SUR_ZAN_ZEN", GetType(Decimal))
                .Columns.Add("SUR_URI_REN", GetType(Decimal))
                .Columns.Add("SUR_URI_URI", GetType(Decimal))
                .Columns.Add("SUR_KENSYU", GetType(Decimal))
                .Columns.Add("SUR_MESSON", GetType(Decimal))
                .Columns.Add("SUR_KENSYU_SEIBI", GetType(Decimal))
                .Columns.Add("SUR_SEIBI_END", GetType(Decimal))
                .Columns.Add("SUR_SIR", GetType(Decimal))
                .Columns.Add("SUR_NYU", GetType(Decimal))
                .Columns.Add("SUR_SYU", GetType(Decimal))
                .Columns.Add("SUR_ZAN_KON", GetType(Decimal))
                .Columns.Add("SUR_MISEIBI", GetType(Decimal))
            End With

            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                    ' The ungrouped report passes an empty group code. MakeDt_HyojiGroup then
                    ' matches ZAN and KON rows by product only and writes no group total row.
                    If MakeDt_HyojiGroup("", "", PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    '小計を合計計算用にコピー
                    m_surZanZen(enmKei.KaiKei) = m_surZanZen(enmKei.GrpKei)
                    ' With no group total row written for the Hin report, GrpKei is not rolled
                    ' into KaiKei by SetDr_Meisai. The group level already holds the sum of every
                    ' written detail row, so each category is copied to the grand-total level
                    ' here.
                    m_surUriRen(enmKei.KaiKei) = m_surUriRen(enmKei.GrpKei)
                    m_surUriUri(enmKei.KaiKei) = m_surUriUri(enmKei.GrpKei)
                    m_surKensyu(enmKei.KaiKei) = m_surKensyu(enmKei.GrpKei)
                    m_surMesson(enmKei.KaiKei) = m_surMesson(enmKei.GrpKei)
                    m_surSir(enmKei.KaiKei) = m_surSir(enmKei.GrpKei)
                    m_surNyu(enmKei.KaiKei) = m_surNyu(enmKei.GrpKei)
                    m_surSyu(enmKei.KaiKei) = m_surSyu(enmKei.GrpKei)
                    m_surZanKon(enmKei.KaiKei) = m_surZanKon(enmKei.GrpKei)
                    m_surKonMiseibi(enmKei.KaiKei) = m_surKonMiseibi(enmKei.GrpKei)


                Case Else
                    ' Calls MakeDt_HyojiGroup once per GROUP row, in the order the query returned
                    ' them. GrpKei is zeroed before each call so that a group total covers only
                    ' its own rows, while KaiKei collects every group total.
                    With m_dsTmp.Tables("GROUP")
                        For i As Integer = 0 To .Rows.Count - 1
                            Call InitSurArr(enmKei.GrpKei)
                            Dim strGrpCd As String = .Rows(i)("GROUP_CD").ToString().Trim()
                            Dim strGrpNm As String = .Rows(i)("GROUP_NM").ToString().Trim()

                            If MakeDt_HyojiGroup(strGrpCd, strGrpNm, PO_ErrMsg) < 0 Then
                                Exit Function
                            End If
                        Next

                    End With
            End Select

            ' m_ds holds one table per group that produced rows. Zero tables means nothing passed
            ' the filters, so no grand total row is written.
            If m_ds.Tables.Count = 0 Then
                '0件出力時は、データセットが作成されないため
            Else
                ' The grand total goes at the end of the last group table and takes that table's
                ' first GROUP_CD, so it prints after the last group. For example, with warehouses
                ' W1 and W2 both producing rows, it is appended to the W2 table.
                With m_ds.Tables(m_ds.Tables.Count - 1)
                    Dim row As DataRow = .NewRow
                    row("GROUP_CD") = .Rows(0)("GROUP_CD")
                    row("GROUP_NM") = ""
                    row("HIN_CD_HIHYOJI") = ""
                    row("HIN_CD") = ""
                    row("HIN_NM") = "＊　" & gstrKaiRyk & "計　＊"
                    row("KANRI_NO") = ""

                    ' KaiKei is the top level, so SetDr_Meisai only copies it into the row and
                    ' adds it nowhere.
                    Call SetDr_Meisai(enmKei.KaiKei, row)
                    .Rows.Add(row)
                End With
            End If

            GetData = 0

        Catch ex As Exception

            ' A new StackTrace here starts at GetData itself, so frame 0 puts this module and this
            ' function's name into the message. The function still returns -255.
            Dim st As New StackTrace()
            PO_ErrMsg = "" _
                & ex.Message & ControlChars.CrLf _
                & ControlChars.CrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                & st.GetFrame(0).GetMethod.Name

            Exit Function
        Finally
            ' m_dsTmp is disposed and cleared on every exit, whether or not the run succeeded.
            ' After this, the HIN_MST, ZAN and KON tables that MakeDt_HyojiGroup expects are no
            ' longer reachable.
            If m_dsTmp IsNot Nothing Then
                Try
                    m_dsTmp.Dispose()
                    m_dsTmp = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' SQL生成処理_商品(表示分)
    ''' </summary>
    Public Function MakeSql_ReadHin() As String

        Dim strSql As New System.Text.StringBuilder

        ' Builds the product list that drives the report rows: one row per product, or per product
        ' and management number when TanpinOn is set. The list is limited by the code range, the
        ' class and HIN_KBN filters, and the company.
        strSql.Length = 0
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" M52.HIN_CD, ")
        strSql.AppendLine(" M52.HIN_NM, ")
        strSql.AppendLine(" M52.HIN_KM, ")
        strSql.AppendLine(" M52.HIN_RM, ")
        If m_Joken.TanpinOn = True Then
            ' IsNull keeps a product that has no M57_TANPIN row in the list, with an empty
            ' KANRI_NO.
            strSql.AppendLine(" IsNull(M57.KANRI_NO, '') AS KANRI_NO, ")
        Else
            strSql.AppendLine(" '' AS KANRI_NO, ")
        End If
        strSql.AppendLine(" M52.HIN_BNR_CD1, ")
        strSql.AppendLine(" M52.SIYO_KBN ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M52_HIN AS M52 ")

        If m_Joken.TanpinOn = True Then
            ' The LEFT JOIN keeps products without management numbers, and a product with three
            ' management numbers yields three rows.
            strSql.AppendLine(" LEFT JOIN M57_TANPIN AS M57 ON ")
            strSql.AppendLine("  M57.HIN_CD = M52.HIN_CD AND M57.KAISYA_CD = '" & gstrKaiCd & "'")
        End If

        ' Each optional condition ends in AND, and the KAISYA_CD condition is appended last
        ' without a condition, so the WHERE clause is complete whichever filters are empty. Filter
        ' values from m_Joken pass through SqlEsc before they are quoted.
        strSql.AppendLine("WHERE ")
        If m_Joken.ZaikoYou_All = False Then
            strSql.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")
        End If
        If m_Joken.HinCdFr <> "" Then
            strSql.AppendLine(" M52.HIN_CD >= '" & SqlEsc(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSql.AppendLine(" M52.HIN_CD <= '" & SqlEsc(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.BnrCd <> "" Then
            strSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
        End If

        strSql.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "'")
        ' This order matches the HIN_CD, KANRI_NO order that MakeDt_HyojiGroup applies again
        ' through DataTable.Select.
        strSql.AppendLine("ORDER BY M52.HIN_CD " & If(m_Joken.TanpinOn, ", M57.KANRI_NO ", ""))

        MakeSql_ReadHin = strSql.ToString

    End Function

    ''' <summary>
    ''' SQL生成処理_繰越残高数
    ''' </summary>
    Public Function MakeSql_ReadZenZan() As String
        Dim strSql As New System.Text.StringBuilder

        ' Builds the query for the balance carried into the period, per GROUP_CD, HIN_CD and
        ' KANRI_NO. Three SELECTs over R31_SOUKO_HIN are joined by UNION ALL into derived table A
        ' and then summed. ZAN_SUR sums R31.SUR and SUR_MISEIBI sums MI_SEIBI_SUR, and
        ' MakeDt_HyojiGroup adds both into the carried-over balance.
        strSql.Length = 0
        strSql.AppendLine("SELECT ")
        strSql.AppendLine("A.GROUP_CD,")
        strSql.AppendLine("A.HIN_CD,")
        strSql.AppendLine("A.KANRI_NO,")
        strSql.AppendLine("SUM(A.SUR) AS ZAN_SUR,")
        strSql.AppendLine("SUM(A.MI_SEIBI_SUR) AS SUR_MISEIBI ")

        strSql.AppendLine("FROM ")
        strSql.AppendLine("(")

        '◆ 抽出区分数分、前半(貸出分) 後半（残高分）
        For cnt As Integer = 0 To 2

            ' One SELECT is built for each cnt value 0, 1 and 2. The three share every filter and
            ' differ only in the date window and in the HIN_SYU_BNR condition chosen further down.
            strSql.AppendLine("SELECT ")

            ' GROUP_CD follows the report type so that it lines up with the GROUP table and with
            ' the lookups in MakeDt_HyojiGroup. It is empty for Hin, the warehouse for SoukoHin
            ' and the product class for Bnr1Hin.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin : strSql.AppendLine(" '' AS GROUP_CD, ")
                Case TyohyoSyu.SoukoHin : strSql.AppendLine(" R31.SOUKO_CD AS GROUP_CD, ")
                Case TyohyoSyu.Bnr1Hin : strSql.AppendLine(" M52.HIN_BNR_CD1 AS GROUP_CD, ")
            End Select
            strSql.AppendLine(" R31.HIN_CD, ")
            ' Without TanpinOn, every row gets an empty KANRI_NO, so quantities collapse to
            ' product level, in line with the empty KANRI_NO in the product list.
            If m_Joken.TanpinOn = True Then
                strSql.AppendLine(" R31.KANRI_NO, ")
            Else
                strSql.AppendLine(" '' AS KANRI_NO, ")
            End If
            strSql.AppendLine(" R31.SUR, ")
            strSql.AppendLine(" R31.MI_SEIBI_SUR ")

            strSql.AppendLine("FROM ")
            strSql.AppendLine(" R31_SOUKO_HIN AS R31 ")
            strSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            strSql.AppendLine("  M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "'")

            ' M50_SOUKO is joined only when at least one of the four class flags is False, which
            ' is the only case in which a class condition can be added below.
            If m_Joken.SoukoKbn_Jisya = False OrElse
                m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                m_Joken.SoukoKbn_Azuke = False OrElse
                m_Joken.SoukoKbn_Azukari = False Then

                strSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
                strSql.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            strSql.AppendLine("WHERE ")
            ' Rows with DENKU_CD E13 or E12 are left out here and in the movement query alike.
            strSql.AppendLine(" R31.DENKU_CD <> 'E13' AND ")
            strSql.AppendLine(" R31.DENKU_CD <> 'E12' AND ")

            ' M52 comes from a LEFT JOIN, so whenever one of these M52 conditions is added, R31
            ' rows without a matching M52 row drop out, because the compared column is NULL.
            If m_Joken.ZaikoYou_All = False Then
                strSql.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")
            End If
            If m_Joken.HinCdFr <> "" Then
                strSql.AppendLine(" R31.HIN_CD >= '" & SqlEsc(m_Joken.HinCdFr) & "' AND")
            End If
            If m_Joken.HinCdTo <> "" Then
                strSql.AppendLine(" R31.HIN_CD <= '" & SqlEsc(m_Joken.HinCdTo) & "' AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                strSql.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.BnrCd <> "" Then
                strSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.BnrCd) & "' AND ")
            End If
            If m_Joken.HinKbn1 <> "" Then
                strSql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                strSql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                strSql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                strSql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                strSql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If

            ' ORs the selected warehouse classes into one parenthesised condition. For example,
            ' Jisya and Azuke True with the other two False gives (M50.SOUKO_KBN = Jisya value OR
            ' M50.SOUKO_KBN = Azuke value) AND. If all four are False, the builder stays empty and
            ' no class condition is added.
            If m_Joken.SoukoKbn_Jisya = False OrElse
                m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                m_Joken.SoukoKbn_Azuke = False OrElse
                m_Joken.SoukoKbn_Azukari = False Then


                Dim strSoukoKbnSql As New System.Text.StringBuilder
                strSoukoKbnSql.Length = 0
                If m_Joken.SoukoKbn_Jisya = True Then
                    strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                    strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                    strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                    strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If


                If strSoukoKbnSql.Length <> 0 Then
                    strSql.Append("(" & strSoukoKbnSql.ToString() & ") AND")
                End If
            End If

            ' The date column follows the stock basis: INOUT_YMD when gunyZAIKO_KJN is HaitYmd,
            ' and DEN_YMD otherwise. Branches 0 and 2 take every date before KikanFr. Branch 1
            ' takes dates from gunyZAIKO_KAISI_YMD up to the day before KikanFr, compared as
            ' strings.
            If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                '入庫予定日基準の場合

                If cnt = 0 OrElse cnt = 2 Then
                    '貸出分、3番目の↑開始日まで
                    strSql.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                Else
                    '残高分↑開始日~表示期間開始前日まで
                    strSql.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                    strSql.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                End If
            Else
                '伝票日付基準の場合

                If cnt = 0 OrElse cnt = 2 Then
                    '貸出分、3番目の↑開始日まで
                    strSql.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                Else
                    '残高分↑開始日~表示期間開始前日まで
                    strSql.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                    strSql.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                End If
            End If

            ' Branch 0 keeps rows whose HIN_SYU_BNR equals SystemUse_KaisiZai. Branch 1 keeps
            ' other values below Syukka. Branch 2 keeps values from Syukka up, and only on rows
            ' with a non-empty DEN_BNR_CD and a nonzero DATA_NO.
            Select Case cnt

                Case 0
                    '◆貸出分
                    strSql.AppendLine("R31.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & "  AND  ")

                Case 1
                    '◆売上分(通常品)
                    strSql.AppendLine("R31.HIN_SYU_BNR <> " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & " AND  ")
                    strSql.AppendLine("R31.HIN_SYU_BNR < '" & FKDef.genmHinSyuBnr.Syukka & "' AND  ")

                Case 2
                    '◆売上分(登記品)
                    strSql.AppendLine("R31.DEN_BNR_CD <> '' AND DATA_NO <> 0 AND  ")
                    strSql.AppendLine("R31.HIN_SYU_BNR >= '" & FKDef.genmHinSyuBnr.Syukka & "' AND  ")

            End Select

            strSql.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "'")

            ' cnt 0 and 1 are followed by UNION ALL, and the last SELECT closes derived table A.
            ' UNION ALL keeps duplicate rows, so identical movements are summed rather than
            ' merged.
            If cnt >= 0 AndAlso cnt < 2 Then
                strSql.AppendLine(" UNION ALL ")
            Else
                strSql.AppendLine(" ) AS A ")
            End If

        Next

        ' Every report type groups by the same three columns, because GROUP_CD already carries the
        ' warehouse or the class.
        strSql.AppendLine("GROUP BY ")
        strSql.AppendLine("A.GROUP_CD, ")
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin : strSql.AppendLine(" A.HIN_CD , A.KANRI_NO ")
            Case TyohyoSyu.SoukoHin : strSql.AppendLine(" A.HIN_CD , A.KANRI_NO ")
            Case TyohyoSyu.Bnr1Hin : strSql.AppendLine(" A.HIN_CD , A.KANRI_NO ")
        End Select

        MakeSql_ReadZenZan = strSql.ToString

    End Function

    ''' <summary>
    ''' SQL生成処理_発生数
    ''' </summary>
    Public Function MakeSql_ReadHassei() As String

        Dim strSql As New System.Text.StringBuilder

        strSql.Length = 0
        ' Builds the query for movements inside the period, per GROUP_CD and HIN_CD, and per
        ' KANRI_NO when TanpinOn is set. It has one SUM(CASE) column per category, each adding
        ' R31.SUR only for rows of its slip class, slip code or HIN_SYU_BNR. A row that meets
        ' several CASE conditions counts in each of those columns.
        strSql.AppendLine("SELECT ")

        ' The GROUP_CD expression must match the GROUP BY chosen at the end for the same report
        ' type.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin : strSql.AppendLine(" '' AS GROUP_CD, ")
            Case TyohyoSyu.SoukoHin : strSql.AppendLine(" R31.SOUKO_CD AS GROUP_CD, ")
            Case TyohyoSyu.Bnr1Hin : strSql.AppendLine(" M52.HIN_BNR_CD1 AS GROUP_CD, ")
        End Select
        strSql.AppendLine(" R31.HIN_CD, ")
        If m_Joken.TanpinOn = True Then
            strSql.AppendLine(" R31.KANRI_NO, ")
        Else
            strSql.AppendLine(" '' AS KANRI_NO, ")
        End If
        strSql.AppendLine("")


        ' Columns marked as negated in their SQL comment are multiplied by -1 after summing, so a
        ' rental sale of 4 comes back as SUR_URI_REN -4. MakeDt_HyojiGroup adds these values as
        ' returned.
        strSql.AppendLine(" /* --- 貸出 --- マイナスする */")
        strSql.AppendLine(" (SUM( CASE ")
        strSql.AppendLine(" WHEN (R31.DEN_BNR_CD = 'B' AND ")
        strSql.AppendLine("       R31.HIN_SYU_BNR >= " & FKDef.genmHinSyuBnr.Rental & ") ")
        strSql.AppendLine(" THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END)* -1) AS SUR_URI_REN, ")
        strSql.AppendLine("")


        ' The sales columns split on HIN_SYU_BNR against Rental. Rows at or above Rental with slip
        ' class B go to SUR_URI_REN, and rows below it with slip class 5 or B go to SUR_URI_URI.
        strSql.AppendLine(" /* --- 売上(販売) --- マイナスする */")
        strSql.AppendLine(" (SUM( CASE ")
        strSql.AppendLine(" WHEN ((R31.DEN_BNR_CD = '5' OR R31.DEN_BNR_CD = 'B') AND ")
        strSql.AppendLine("       R31.HIN_SYU_BNR < " & FKDef.genmHinSyuBnr.Rental & ") ")
        strSql.AppendLine("  THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END)* -1) AS SUR_URI_URI, ")
        strSql.AppendLine("")

        strSql.AppendLine(" /* --- 検収引取 --- */")
        strSql.AppendLine(" SUM( CASE ")
        strSql.AppendLine(" WHEN R31.DENKU_CD = 'E10' THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END) AS SUR_KENSYU, ")
        strSql.AppendLine("")

        strSql.AppendLine(" /* --- 滅失全損 --- マイナスする */")
        strSql.AppendLine(" (SUM( CASE ")
        strSql.AppendLine(" WHEN (R31.DENKU_CD = 'E14' OR R31.DENKU_CD = 'E16') THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END)* -1) AS SUR_MESSON, ")
        strSql.AppendLine("")

        strSql.AppendLine(" /* --- 検収整備 --- マイナスする */")
        strSql.AppendLine(" (SUM( CASE ")
        strSql.AppendLine(" WHEN R31.DENKU_CD = 'E11' THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END)* -1) AS SUR_KENSYU_SEIBI, ")
        strSql.AppendLine("")

        strSql.AppendLine(" /* --- 整備完了 --- */")
        strSql.AppendLine(" SUM( CASE ")
        strSql.AppendLine(" WHEN R31.DEN_BNR_CD = 'F' THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END) AS SUR_SEIBI_END, ")
        strSql.AppendLine("")

        strSql.AppendLine(" /* --- 数量_仕入 --- */")
        strSql.AppendLine(" SUM( CASE ")
        strSql.AppendLine("  WHEN R31.DEN_BNR_CD = '1' THEN R31.SUR ")
        strSql.AppendLine("  ELSE 0 END) AS SUR_SIR, ")
        strSql.AppendLine("")

        ' Receipts take slip codes 711 and F12, plus every row whose HIN_SYU_BNR is
        ' SystemUse_KaisiZai. Issues below take 712, 713, F13 and SystemUse_Jokyaku, and are
        ' negated.
        strSql.AppendLine(" /* --- 数量_入庫 --- */")
        strSql.AppendLine(" SUM( CASE ")
        strSql.AppendLine(" WHEN (R31.DENKU_CD = '711' OR ")
        strSql.AppendLine("       R31.DENKU_CD = 'F12' OR ")
        strSql.AppendLine("       R31.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & ") ")
        strSql.AppendLine("  THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END) AS SUR_NYU, ")
        strSql.AppendLine("")

        strSql.AppendLine(" /* --- 数量_出庫 --- マイナスする */")
        strSql.AppendLine(" (SUM( CASE ")
        strSql.AppendLine(" WHEN (R31.DENKU_CD = '712' OR ")
        strSql.AppendLine("       R31.DENKU_CD = '713' OR ")
        strSql.AppendLine("       R31.DENKU_CD = 'F13' OR ")
        strSql.AppendLine("       R31.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_Jokyaku & ") ")
        strSql.AppendLine("  THEN R31.SUR ")
        strSql.AppendLine(" ELSE 0 END)* -1) AS SUR_SYU, ")
        strSql.AppendLine("")

        ' Unserviced counts in the period are summed with no slip condition. MakeDt_HyojiGroup
        ' adds them to the unserviced figure carried in from the balance query.
        strSql.AppendLine(" /* --- 数量_未整備 ---  */")
        strSql.AppendLine(" SUM(R31.MI_SEIBI_SUR) AS SUR_MISEIBI ")

        strSql.AppendLine("FROM ")
        strSql.AppendLine(" R31_SOUKO_HIN AS R31  ")
        strSql.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        strSql.AppendLine(" M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' M50 is joined here in every case, and the class condition below refers to it only when
        ' one is built.
        strSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
        strSql.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine("WHERE ")
        strSql.AppendLine(" R31.DENKU_CD <> 'E13' AND ")
        strSql.AppendLine(" R31.DENKU_CD <> 'E12' AND ")

        If m_Joken.HinCdFr <> "" Then
            strSql.AppendLine(" R31.HIN_CD >= '" & SqlEsc(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSql.AppendLine(" R31.HIN_CD <= '" & SqlEsc(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.SoukoCd <> "" Then
            strSql.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.BnrCd <> "" Then
            strSql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
        End If

        If m_Joken.SoukoKbn_Jisya = False OrElse
            m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
            m_Joken.SoukoKbn_Azuke = False OrElse
            m_Joken.SoukoKbn_Azukari = False Then


            Dim strSoukoKbnSql As New System.Text.StringBuilder
            strSoukoKbnSql.Length = 0
            If m_Joken.SoukoKbn_Jisya = True Then
                strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
            End If
            If m_Joken.SoukoKbn_Azuke = True Then
                If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
            End If
            If m_Joken.SoukoKbn_Azukari = True Then
                If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                strSoukoKbnSql.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
            End If


            If strSoukoKbnSql.Length <> 0 Then
                strSql.Append("(" & strSoukoKbnSql.ToString() & ") AND")
            End If
        End If

        ' The movement window takes dates at or after both gunyZAIKO_KAISI_YMD and KikanFr, and up
        ' to KikanTo inclusive. The balance query stops just before KikanFr, so a slip dated on
        ' KikanFr counts here and not in the balance.
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            strSql.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND")
            strSql.AppendLine(" R31.INOUT_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND")
            strSql.AppendLine(" R31.INOUT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND")
        Else
            strSql.AppendLine(" R31.DEN_YMD  >= '" & gunyZAIKO_KAISI_YMD & "' AND")
            strSql.AppendLine(" R31.DEN_YMD  >= '" & SqlEsc(m_Joken.KikanFr) & "' AND")
            strSql.AppendLine(" R31.DEN_YMD  <= '" & SqlEsc(m_Joken.KikanTo) & "' AND")
        End If

        strSql.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "'")


        ' The GROUP BY adds KANRI_NO only when TanpinOn is set. Otherwise the selected KANRI_NO is
        ' a constant empty string.
        strSql.AppendLine("GROUP BY ")
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin : strSql.AppendLine(" R31.HIN_CD " & If(m_Joken.TanpinOn, ", R31.KANRI_NO", ""))
            Case TyohyoSyu.SoukoHin : strSql.AppendLine(" R31.SOUKO_CD, R31.HIN_CD" & If(m_Joken.TanpinOn, ", R31.KANRI_NO", ""))
            Case TyohyoSyu.Bnr1Hin : strSql.AppendLine(" M52.HIN_BNR_CD1, R31.HIN_CD" & If(m_Joken.TanpinOn, ", R31.KANRI_NO", ""))
        End Select

        MakeSql_ReadHassei = strSql.ToString

    End Function

    ''' <summary>
    ''' SQL生成処理_倉庫マスタ
    ''' </summary>
    Public Function MakeSql_Read_M50_SOUKO() As String

        Dim strSql As New System.Text.StringBuilder

        strSql.Length = 0
        ' Builds the warehouse list for the SoukoHin report, in SOUKO_CD order, which is also the
        ' order of the output tables. It is filtered by the single warehouse code, the selected
        ' classes, SIYO_KBN SiyoOn and the company.
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" SOUKO_CD AS GROUP_CD, ")
        strSql.AppendLine(" SOUKO_RM AS GROUP_NM ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M50_SOUKO ")
        strSql.AppendLine(" WHERE ")
        If m_Joken.SoukoCd <> "" Then
            strSql.AppendLine(" SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
        End If


        ' Uses the same class condition as the balance and movement queries, on the unprefixed
        ' SOUKO_KBN column, so the warehouse list and the quantities agree on which classes count.
        If m_Joken.SoukoKbn_Jisya = False OrElse
            m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
            m_Joken.SoukoKbn_Azuke = False OrElse
            m_Joken.SoukoKbn_Azukari = False Then


            Dim strSoukoKbnSql As New System.Text.StringBuilder
            strSoukoKbnSql.Length = 0
            If m_Joken.SoukoKbn_Jisya = True Then
                strSoukoKbnSql.AppendLine(" SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                strSoukoKbnSql.AppendLine(" SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
            End If
            If m_Joken.SoukoKbn_Azuke = True Then
                If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                strSoukoKbnSql.AppendLine(" SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
            End If
            If m_Joken.SoukoKbn_Azukari = True Then
                If strSoukoKbnSql.Length <> 0 Then strSoukoKbnSql.Append(" OR ")
                strSoukoKbnSql.AppendLine(" SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
            End If

            If strSoukoKbnSql.Length <> 0 Then
                strSql.Append("(" & strSoukoKbnSql.ToString() & ") AND")
            End If
        End If


        strSql.AppendLine(" SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND ")
        strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine("ORDER BY SOUKO_CD ")

        MakeSql_Read_M50_SOUKO = strSql.ToString

    End Function

    ''' <summary>
    ''' SQL生成処理_商品分類M
    ''' </summary>
    Public Function MakeSql_Read_M51_HIN_BNR() As String

        Dim strSql As New System.Text.StringBuilder

        strSql.Length = 0
        ' Builds the class list for the Bnr1Hin report, limited to HIN_BNR_KBN '1' and, when set,
        ' the single class BnrCd, in HIN_BNR_CD order. This GROUP_CD is compared with
        ' M52.HIN_BNR_CD1 when product rows are picked.
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" HIN_BNR_CD AS GROUP_CD, ")
        strSql.AppendLine(" HIN_BNR_NM AS GROUP_NM ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M51_HIN_BNR ")
        strSql.AppendLine(" WHERE ")
        strSql.AppendLine(" HIN_BNR_KBN = '1' AND ")
        If m_Joken.BnrCd <> "" Then
            strSql.AppendLine(" HIN_BNR_CD = '" & SqlEsc(m_Joken.BnrCd) & "' AND")
        End If
        strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine("ORDER BY HIN_BNR_CD ")

        MakeSql_Read_M51_HIN_BNR = strSql.ToString

    End Function

    ''' <summary>
    ''' SQL生成処理_倉庫別商品在庫マスタ
    ''' </summary>
    Public Function MakeSql_Read_M53_SOUKO_HIN() As String

        Dim strSql As New System.Text.StringBuilder

        strSql.Length = 0
        ' For SoukoHin the limits stay per warehouse and product. For the other types they are
        ' summed over warehouses, with SOUKO_CD returned as empty to match the key
        ' MakeDt_HyojiGroup passes to Rows.Find. For example, limits of 5 and 3 for one product in
        ' two warehouses give a SAITEI_ZAI of 8.
        strSql.AppendLine("SELECT  ")
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.SoukoHin
                strSql.AppendLine(" SOUKO_CD, HIN_CD, SAITEI_ZAI, SAIDAI_ZAI ")
            Case Else
                strSql.AppendLine(" '' AS SOUKO_CD, ")
                strSql.AppendLine(" HIN_CD, ")
                strSql.AppendLine(" SUM(SAITEI_ZAI) AS SAITEI_ZAI, ")
                strSql.AppendLine(" SUM(SAIDAI_ZAI) AS SAIDAI_ZAI ")
        End Select
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M53_SOUKO_HIN ")
        strSql.AppendLine(" WHERE ")
        ' Only M53 rows with a nonzero limit of the checked kind are read. A product whose limit
        ' is zero in every warehouse therefore has no row, and its report rows are dropped.
        Select Case m_Joken.Zaiko
            Case ZaikoJotai.WareOnly
                strSql.AppendLine(" SAITEI_ZAI <> 0 AND")

            Case ZaikoJotai.KoeOnly
                strSql.AppendLine(" SAIDAI_ZAI <> 0 AND")
        End Select
        ' SoukoCd narrows the sum to one warehouse, so the compared limit is that warehouse's own
        ' even in the non-warehouse reports.
        If m_Joken.SoukoCd <> "" Then
            strSql.AppendLine(" SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
        End If
        strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")

        ' SoukoHin needs no grouping, and every other type sums per HIN_CD.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.SoukoHin
            Case Else
                strSql.AppendLine("GROUP BY HIN_CD ")
        End Select

        strSql.AppendLine("ORDER BY SOUKO_CD, HIN_CD ")

        MakeSql_Read_M53_SOUKO_HIN = strSql.ToString

    End Function


    ''' <summary>
    ''' 小計，計データセットへの格納２
    ''' </summary>
    Public Function MakeDt_HyojiGroup( _
                ByVal PI_GropuCd As String, ByVal PI_GropuNm As String,
                ByRef PO_ErrMsg As String) As Integer

        Dim rsNow As DataTable
        Dim rowNow As DataRow

        Dim rowsM54() As DataRow = Nothing
        Dim rowsZan() As DataRow = Nothing
        Dim rowsKon() As DataRow = Nothing
        Dim strHinPre As String = ""

        ' Builds one output table for one group, or for the whole report when PI_GropuCd is empty,
        ' and returns 0, or -255 with PO_ErrMsg set. It reads HIN_MST, ZAN and KON from m_dsTmp.
        ' It accumulates into the shared arrays: NowKei per row, HinKei for product subtotals, and
        ' GrpKei for the group total, which the caller must zero first.
        MakeDt_HyojiGroup = -255

        Try
            PO_ErrMsg = ""
            ' Clone copies the columns but no rows, and the new table takes the group code as its
            ' name.
            rsNow = m_dtShow.Clone()
            rsNow.TableName = PI_GropuCd    '伝票集計用に格納しておく

            ' Hin and SoukoHin walk every product, so each warehouse table lists the full product
            ' list. A product with nothing in that warehouse still gets a row of zeros unless an
            ' exclusion switch drops it. Bnr1Hin walks only the products whose HIN_BNR_CD1 is the
            ' group code.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin, TyohyoSyu.SoukoHin

                    If m_Joken.HinJun = HinNarabi.Km Then
                        rowsM54 = m_dsTmp.Tables("HIN_MST").Select(
                                    "", "HIN_KM ASC, HIN_CD ASC, KANRI_NO ASC")
                    Else
                        rowsM54 = m_dsTmp.Tables("HIN_MST").Select(
                                    "", "HIN_CD ASC, KANRI_NO ASC")
                    End If

                Case TyohyoSyu.Bnr1Hin
                    If m_Joken.HinJun = HinNarabi.Km Then
                        rowsM54 = m_dsTmp.Tables("HIN_MST").Select(
                                    "HIN_BNR_CD1 = '" & PI_GropuCd & "'", "HIN_KM ASC, HIN_CD ASC, KANRI_NO ASC")
                    Else
                        rowsM54 = m_dsTmp.Tables("HIN_MST").Select(
                                    "HIN_BNR_CD1 = '" & PI_GropuCd & "'", "HIN_CD ASC, KANRI_NO ASC")
                    End If
            End Select

            ' Resets the product subtotal so that nothing left over from the previous group flows
            ' into the first subtotal here.
            Call InitSurArr(enmKei.HinKei)

            For i As Integer = 0 To rowsM54.Length - 1
                'M52行データ取得
                Dim strHinCd As String = CStr(rowsM54(i)("HIN_CD")).Trim()
                Dim strHinKm As String = CStr(rowsM54(i)("HIN_KM")).Trim()
                Dim strHinNm As String = CStr(rowsM54(i)("HIN_NM")).Trim()
                Dim strKanriNo As String = CStr(rowsM54(i)("KANRI_NO")).Trim()

                'm_Joken.Keta指定

                If m_Joken.Keta <> "" Then
                    '先ほど出力した商品コードと今回の商品コードを保存してみる
                    If strHinPre <> If(strHinCd.Length <= CInt(m_Joken.Keta), strHinCd, _
                        strHinCd.Substring(0, m_Joken.Keta).Trim) Then
                        ' With a prefix length set, strHinPre holds the last prefix used, and a
                        ' row with the same prefix skips straight to the subtotal check. For
                        ' example, with Keta 3, AB1001 gives prefix AB1 and a row, AB1002 is
                        ' skipped, and AB20 starts a new row. A code of three characters or fewer
                        ' is used whole, and strHinCd then holds the prefix.
                        If strHinCd.Length <= CInt(m_Joken.Keta) Then
                            strHinPre = strHinCd
                        Else
                            strHinPre = strHinCd.Substring(0, m_Joken.Keta).Trim
                        End If
                        strHinCd = strHinPre
                    Else
                        '保存した商品コードと一致の場合、スキップする
                        GoTo nextM52
                    End If


                    ' The prefix is matched with LIKE, so the ZAN and KON rows of every product
                    ' that starts with it are summed into one row. The match is still restricted
                    ' to the same KANRI_NO and, for grouped reports, the same GROUP_CD.
                    If PI_GropuCd = "" Then
                        rowsZan = m_dsTmp.Tables("ZAN").Select(
                                "HIN_CD LIKE '" & strHinCd & "%' AND KANRI_NO = '" & strKanriNo & "'")
                        rowsKon = m_dsTmp.Tables("KON").Select(
                                "HIN_CD LIKE '" & strHinCd & "%' AND KANRI_NO = '" & strKanriNo & "'")
                    Else
                        rowsZan = m_dsTmp.Tables("ZAN").Select(
                                "GROUP_CD = '" & PI_GropuCd & "' AND HIN_CD LIKE '" & strHinCd & "%' AND KANRI_NO = '" & strKanriNo & "'")
                        rowsKon = m_dsTmp.Tables("KON").Select(
                                "GROUP_CD = '" & PI_GropuCd & "' AND HIN_CD LIKE '" & strHinCd & "%' AND KANRI_NO = '" & strKanriNo & "'")
                    End If


                Else
                    ' Without a prefix, the lookup is by exact code and KANRI_NO. The Hin report's
                    ' empty group code leaves out the GROUP_CD condition.
                    If PI_GropuCd = "" Then
                        rowsZan = m_dsTmp.Tables("ZAN").Select(
                                "HIN_CD = '" & strHinCd & "' AND KANRI_NO = '" & strKanriNo & "'")
                        rowsKon = m_dsTmp.Tables("KON").Select(
                                "HIN_CD = '" & strHinCd & "' AND KANRI_NO = '" & strKanriNo & "'")

                    Else
                        rowsZan = m_dsTmp.Tables("ZAN").Select(
                                "GROUP_CD = '" & PI_GropuCd & "' AND HIN_CD = '" & strHinCd & "' AND KANRI_NO = '" & strKanriNo & "'")
                        rowsKon = m_dsTmp.Tables("KON").Select(
                                "GROUP_CD = '" & PI_GropuCd & "' AND HIN_CD = '" & strHinCd & "' AND KANRI_NO = '" & strKanriNo & "'")
                    End If
                End If


                ' NowKei is rebuilt from zero for each product row.
                Call InitSurArr(enmKei.NowKei)

                For intZan As Integer = 0 To rowsZan.Length - 1
                    ' The carried-over balance includes unserviced stock. ZAN_SUR 10 with
                    ' SUR_MISEIBI 2 gives 12, and the 2 also starts the unserviced total.
                    m_surZanZen(enmKei.NowKei) += CDec(rowsZan(intZan)("ZAN_SUR")) + CDec(rowsZan(intZan)("SUR_MISEIBI"))
                    '未整備 20201124
                    m_surKonMiseibi(enmKei.NowKei) += CDec(rowsZan(intZan)("SUR_MISEIBI"))
                Next

                ' Movement sums are added as the query returns them, so the negated columns arrive
                ' here as negative numbers.
                For intKon As Integer = 0 To rowsKon.Length - 1
                    m_surUriRen(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_URI_REN"))
                    m_surUriUri(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_URI_URI"))
                    m_surKensyu(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_KENSYU"))
                    m_surMesson(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_MESSON"))

                    m_surSir(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_SIR"))
                    m_surNyu(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_NYU"))
                    m_surSyu(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_SYU"))
                    '未整備 20201124
                    m_surKonMiseibi(enmKei.NowKei) += CDec(rowsKon(intKon)("SUR_MISEIBI"))
                Next

                ' Computes the closing balance with these signs applied to the stored values. For
                ' example, a balance of 10 with SUR_URI_REN -2, SUR_URI_URI 0, SUR_KENSYU 1,
                ' SUR_MESSON -1, SUR_SIR 3, SUR_NYU 0 and SUR_SYU -4 gives 10 + 2 - 0 + 1 - 1 + 3
                ' + 0 + 4 = 19. Period unserviced counts are not part of the formula.
                m_surZanKon(enmKei.NowKei) = _
                    m_surZanZen(enmKei.NowKei) _
                    - m_surUriRen(enmKei.NowKei) _
                    - m_surUriUri(enmKei.NowKei) _
                    + m_surKensyu(enmKei.NowKei) _
                    + m_surMesson(enmKei.NowKei) _
                    + m_surSir(enmKei.NowKei) _
                    + m_surNyu(enmKei.NowKei) _
                    - m_surSyu(enmKei.NowKei)


                'データの設定
                rowNow = rsNow.NewRow
                ' The row is filled before the exclusion tests, but it is added only after they
                ' pass. A row that fails is discarded, and its NowKei values do not reach any
                ' higher level.
                rowNow("GROUP_CD") = PI_GropuCd
                rowNow("GROUP_NM") = PI_GropuNm


                rowNow("HIN_CD_HIHYOJI") = strHinCd
                ' Under Km order the visible code column shows HIN_KM. HIN_CD_HIHYOJI keeps the
                ' code or prefix that AddDr_HinKei compares.
                If m_Joken.HinJun = HinNarabi.Km Then
                    rowNow("HIN_CD") = strHinKm
                Else
                    rowNow("HIN_CD") = strHinCd
                End If

                rowNow("HIN_NM") = strHinNm
                rowNow("KANRI_NO") = strKanriNo

                'Ver0.0.1 追加
                If m_Joken.Jogai_Hassei0 = True AndAlso
                        m_surUriRen(enmKei.NowKei) = 0 AndAlso
                        m_surUriUri(enmKei.NowKei) = 0 AndAlso
                        m_surKensyu(enmKei.NowKei) = 0 AndAlso
                        m_surMesson(enmKei.NowKei) = 0 AndAlso
                        m_surSir(enmKei.NowKei) = 0 AndAlso
                        m_surNyu(enmKei.NowKei) = 0 AndAlso
                        m_surSyu(enmKei.NowKei) = 0 Then

                    '発生0を除外・・・・は発生0 なら除外
                    GoTo nextM52
                End If
                ' The three tests around here drop a row when all its period movements are zero
                ' (Jogai_Hassei0), when its closing balance is zero (this test), or when every
                ' figure is zero (Jogai_All0). Only the last test includes the unserviced count.
                If m_Joken.Jogai_EndZan0 = True AndAlso m_surZanKon(enmKei.NowKei) = 0 Then
                    '今残0を除外・・・・は今残0 なら除外
                    GoTo nextM52
                End If
                If m_Joken.Jogai_All0 = True AndAlso
                        m_surZanZen(enmKei.NowKei) = 0 AndAlso
                        m_surZanKon(enmKei.NowKei) = 0 AndAlso
                        m_surUriRen(enmKei.NowKei) = 0 AndAlso
                        m_surUriUri(enmKei.NowKei) = 0 AndAlso
                        m_surKensyu(enmKei.NowKei) = 0 AndAlso
                        m_surMesson(enmKei.NowKei) = 0 AndAlso
                        m_surSir(enmKei.NowKei) = 0 AndAlso
                        m_surNyu(enmKei.NowKei) = 0 AndAlso
                        m_surSyu(enmKei.NowKei) = 0 AndAlso
                        m_surKonMiseibi(enmKei.NowKei) = 0 Then
                    '全項目0を除外・・・は全項目0なら除外
                    GoTo nextM52
                End If

                ' The M53 key is the warehouse code for SoukoHin, and an empty string otherwise,
                ' plus the product code or prefix. A row is kept only if KoeOnly finds SAIDAI_ZAI
                ' below the closing balance, or WareOnly finds SAITEI_ZAI above it. For example,
                ' under WareOnly with SAITEI_ZAI 5, a closing balance of 3 is kept and a balance
                ' of 5 is dropped.
                If m_Joken.Zaiko <> ZaikoJotai.NoCheck Then

                    Dim row As DataRow = Nothing
                    row = m_dtM53.Rows.Find(New Object() _
                            {If(m_Joken.Tyohyo = TyohyoSyu.SoukoHin, PI_GropuCd, ""), strHinCd})

                    ' No M53 row for the key means there is no limit to break, so the row is
                    ' dropped.
                    If row Is Nothing Then
                        GoTo nextM52

                    ElseIf Not ((m_Joken.Zaiko = ZaikoJotai.KoeOnly _
                                AndAlso CDec(row("SAIDAI_ZAI")) < m_surZanKon(enmKei.NowKei)) _
                            OrElse (m_Joken.Zaiko = ZaikoJotai.WareOnly _
                                AndAlso CDec(row("SAITEI_ZAI")) > m_surZanKon(enmKei.NowKei))) Then
                        GoTo nextM52

                    End If
                End If

                'データセットに追加
                Call SetDr_Meisai(enmKei.NowKei, rowNow)
                ' SetDr_Meisai has just added NowKei into GrpKei and, with TanpinOn, into HinKei,
                ' so the totals cover only rows that are actually written.
                rsNow.Rows.Add(rowNow)

' Both written and skipped rows reach this point. A subtotal is attempted when product subtotals
' are on and either this is the last product row or the next row's HIN_CD differs from strHinCd.
' With TanpinOn, the management-number rows of one product therefore end in one subtotal.
nextM52:
                '■小計の計上
                If m_Joken.HinKeiOn = True AndAlso
                    (i = rowsM54.Length - 1 OrElse
                        (i <> rowsM54.Length - 1 AndAlso
                         CStr(rowsM54(i + 1)("HIN_CD")).Trim() <> strHinCd)) Then

                    ' If AddDr_HinKei fails, this function exits with -255 and that function's
                    ' message.
                    If AddDr_HinKei(PI_GropuCd, strHinCd, CStr(rowsM54(i)("HIN_RM")).Trim(), rsNow, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    ' HinKei is cleared after each attempt, whether or not a subtotal row was
                    ' written, so the next product starts from zero.
                    Call InitSurArr(enmKei.HinKei)

                End If


                '次の商品へ
            Next

            ' A group with no written rows adds no table and no group total. Its GrpKei, which is
            ' still zero, is not rolled into KaiKei.
            If rsNow.Rows.Count = 0 Then
                '0件の場合，書かない
            Else
                ' Grouped reports close the table with a group total row built from GrpKei, which
                ' SetDr_Meisai then adds into KaiKei.
                If PI_GropuCd <> "" Then
                    Dim row As DataRow = rsNow.NewRow
                    row("GROUP_CD") = PI_GropuCd
                    row("GROUP_NM") = PI_GropuNm
                    row("HIN_CD_HIHYOJI") = ""
                    row("HIN_CD") = ""
                    row("HIN_NM") = "＊　" & PI_GropuNm & "計　＊"
                    row("KANRI_NO") = ""
                    Call SetDr_Meisai(enmKei.GrpKei, row)

                    rsNow.Rows.Add(row)
                End If

                ' Tables are added in call order, so the last one added receives the grand total
                ' in GetData.
                m_ds.Tables.Add(rsNow)

            End If

            MakeDt_HyojiGroup = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            PO_ErrMsg = "" _
                & ex.Message & ControlChars.CrLf _
                & ControlChars.CrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally

        End Try

    End Function


    ''' <summary>
    ''' 配列初期化
    ''' </summary>
    Public Sub InitSurArr(ByVal PI_keiIdx As enmKei)
        ' Zeroes one total level across all ten arrays and leaves the other three levels
        ' untouched.
        m_surZanZen(PI_keiIdx) = 0
        m_surZanKon(PI_keiIdx) = 0
        m_surUriRen(PI_keiIdx) = 0
        m_surUriUri(PI_keiIdx) = 0
        m_surKensyu(PI_keiIdx) = 0
        m_surMesson(PI_keiIdx) = 0
        m_surSir(PI_keiIdx) = 0
        m_surNyu(PI_keiIdx) = 0
        m_surSyu(PI_keiIdx) = 0
        m_surKonMiseibi(PI_keiIdx) = 0
    End Sub

    ''' <summary>
    ''' データセット 明細格納
    ''' </summary>
    Public Sub SetDr_Meisai(ByVal PI_keiIdx As enmKei, ByRef PO_dr As DataRow)
        ' Copies the ten figures of one level into the row by column name, then rolls them up:
        ' NowKei into GrpKei, GrpKei into KaiKei, and, with TanpinOn, NowKei also into HinKei. A
        ' call for HinKei or KaiKei only writes the row.
        PO_dr("SUR_ZAN_ZEN") = m_surZanZen(PI_keiIdx)
        PO_dr("SUR_URI_REN") = m_surUriRen(PI_keiIdx)
        PO_dr("SUR_URI_URI") = m_surUriUri(PI_keiIdx)
        PO_dr("SUR_KENSYU") = m_surKensyu(PI_keiIdx)
        PO_dr("SUR_MESSON") = m_surMesson(PI_keiIdx)
        PO_dr("SUR_SIR") = m_surSir(PI_keiIdx)
        PO_dr("SUR_NYU") = m_surNyu(PI_keiIdx)
        PO_dr("SUR_SYU") = m_surSyu(PI_keiIdx)
        PO_dr("SUR_ZAN_KON") = m_surZanKon(PI_keiIdx)
        PO_dr("SUR_MISEIBI") = m_surKonMiseibi(PI_keiIdx)

        ' Adding one to the index reaches the next level because the enmKei values are numbered in
        ' that order.
        If PI_keiIdx = enmKei.NowKei OrElse PI_keiIdx = enmKei.GrpKei Then
            m_surZanZen(PI_keiIdx + 1) += m_surZanZen(PI_keiIdx)
            m_surUriRen(PI_keiIdx + 1) += m_surUriRen(PI_keiIdx)
            m_surUriUri(PI_keiIdx + 1) += m_surUriUri(PI_keiIdx)
            m_surKensyu(PI_keiIdx + 1) += m_surKensyu(PI_keiIdx)
            m_surMesson(PI_keiIdx + 1) += m_surMesson(PI_keiIdx)
            m_surSir(PI_keiIdx + 1) += m_surSir(PI_keiIdx)
            m_surNyu(PI_keiIdx + 1) += m_surNyu(PI_keiIdx)
            m_surSyu(PI_keiIdx + 1) += m_surSyu(PI_keiIdx)
            m_surZanKon(PI_keiIdx + 1) += m_surZanKon(PI_keiIdx)
            '未整備 20201124
            m_surKonMiseibi(PI_keiIdx + 1) += m_surKonMiseibi(PI_keiIdx)
        End If

        ' A detail row adds into the product subtotal only when management-number rows are on.
        If m_Joken.TanpinOn = True AndAlso PI_keiIdx = enmKei.NowKei Then
            m_surZanZen(enmKei.HinKei) += m_surZanZen(PI_keiIdx)
            m_surUriRen(enmKei.HinKei) += m_surUriRen(PI_keiIdx)
            m_surUriUri(enmKei.HinKei) += m_surUriUri(PI_keiIdx)
            m_surKensyu(enmKei.HinKei) += m_surKensyu(PI_keiIdx)
            m_surMesson(enmKei.HinKei) += m_surMesson(PI_keiIdx)
            m_surSir(enmKei.HinKei) += m_surSir(PI_keiIdx)
            m_surNyu(enmKei.HinKei) += m_surNyu(PI_keiIdx)
            m_surSyu(enmKei.HinKei) += m_surSyu(PI_keiIdx)
            m_surZanKon(enmKei.HinKei) += m_surZanKon(PI_keiIdx)
            '未整備 20201124
            m_surKonMiseibi(enmKei.HinKei) += m_surKonMiseibi(PI_keiIdx)
        End If

    End Sub

    ''' <summary>
    '''  小計　データセットへの追加
    ''' </summary>
    Public Function AddDr_HinKei( _
        ByVal PI_GroupCd As String, ByVal PI_HinCd As String, ByVal PI_HinRm As String,
                        ByRef PI_dtNow As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim rowNow As DataRow = Nothing
        Dim rowPre As DataRow = Nothing

        ' Writes a product subtotal row from HinKei into PI_dtNow and returns 0, or returns -255
        ' with PO_ErrMsg on an exception. An empty table returns 0 and gets no row.
        AddDr_HinKei = -255

        Try
            PO_ErrMsg = ""
            '行が存在しなければ何もしない
            If PI_dtNow.Rows.Count = 0 Then
                AddDr_HinKei = 0
                Exit Function
            End If

            '追加行の作成
            rowNow = PI_dtNow.NewRow

            '保険 データソースがＣＤで降順されていることを前提とした処理
            rowPre = PI_dtNow.Rows(PI_dtNow.Rows.Count - 1)

            '商品コードが異なる場合，小計追加
            If CStr(rowPre("GROUP_CD")).Trim() = PI_GroupCd _
                AndAlso CStr(rowPre("HIN_CD_HIHYOJI")).Trim() = PI_HinCd Then

                ' The subtotal is written only when the table's last row has the same group and
                ' HIN_CD_HIHYOJI as the product just processed. A product whose rows were all
                ' excluded, so that the last row belongs to another product, gets no subtotal. The
                ' row keeps HIN_CD_HIHYOJI, blanks HIN_CD and KANRI_NO, and is labelled from
                ' PI_HinRm.
                rowNow("GROUP_CD") = PI_GroupCd
                rowNow("GROUP_NM") = rowPre("GROUP_NM")
                rowNow("HIN_CD_HIHYOJI") = rowPre("HIN_CD_HIHYOJI")
                rowNow("HIN_CD") = ""
                rowNow("HIN_NM") = "＊　" & PI_HinRm & "計　＊"
                rowNow("KANRI_NO") = ""
                ' HinKei is not rolled any further, and the caller clears it after this function
                ' returns.
                Call SetDr_Meisai(enmKei.HinKei, rowNow)

                PI_dtNow.Rows.Add(rowNow)

            End If

            AddDr_HinKei = 0

        Catch ex As Exception

            Dim st As New StackTrace()

            PO_ErrMsg = "" _
                & ex.Message & ControlChars.CrLf _
                & ControlChars.CrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString() & ControlChars.CrLf _
                & st.GetFrame(0).GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' SQL文字列値のエスケープ
    ''' </summary>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal. For example,
        ' AB'C becomes AB''C.
        Return Replace(PI_Value, "'", "''")
    End Function

End Module
