' Builds the data for a report of three percentages per product: shipped quantity-days against
' stock quantity-days, period sales against the same period a year earlier, and all-period sales
' against acquisition amount. GetData loads products, shipments, returns, R31_SOUKO_HIN movements
' and sales into the work DataSet m_dsTmp, then fills totals into each product row of HIN_MST. It
' then copies filtered, sorted rows into one output table per group in m_ds. The steps depend on
' their order: SetData_TyoboNissu and SetData_CopyToHinMst sum the KADO_NISSU values that
' SetData_KadoNissu writes into SYUKKA, and SetData_Ritu needs all those sums before it computes
' rates. Every SQL builder reads the filter fields of m_Joken and the company code gstrKaiCd.
' Group and company totals build up in module-level arrays through SumArr_Add, and AddDr_Gokei
' turns them into total rows.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Drawing.Printing

Module MDL_LZ16_001

    ''' <summary>
    ''' Output tables: MakeDt_HyojiGroup adds one table for each group that kept at least one row,
    ''' and GetData appends the company total row to the last of them; GetData replaces this DataSet
    ''' at the start of every run.
    ''' </summary>
    Public m_ds As New DataSet
    ''' <summary>
    ''' Work tables filled during GetData (HIN_MST, SYUKKA, HENK, TYOBO, URI, URI_ZEN, URI_ALL and,
    ''' for Bnr1Hin, GROUP). GetData's Finally block disposes it and sets it to Nothing, so the
    ''' other methods here can only use it while GetData is running.
    ''' </summary>
    Public m_dsTmp As New DataSet
    Public m_JokenSql As New StringBuilder

#Region " 構造体・列挙子 "
    ''' <summary>
    ''' Hin puts every product into one output table with only a company total; Bnr1Hin splits
    ''' products by HIN_BNR_CD1 into one table per classification, each ending with its own total
    ''' row.
    ''' </summary>
    Public Enum TyohyoSyu
        Hin
        Bnr1Hin
    End Enum

    ''' <summary>
    ''' Each descending key is followed by HIN_CD and KANRI_NO ascending; HinCd_Asc has no Case of
    ''' its own in MakeDt_HyojiGroup, so it takes the Case Else order.
    ''' </summary>
    Public Enum enmSort
        HinCd_Asc
        KadoRitu_Desc
        ZennenHi_Desc
        KaisyuRitu_Desc
    End Enum

    '2025/10/21 追加。
    Public Enum enmKei
        ''' <summary>
        ''' GrpKei (0) and KaiKei (1) index the two slots of each total array, whose upper bound is
        ''' 1.
        ''' </summary>
        GrpKei
        KaiKei
    End Enum

    ''' <summary>
    ''' Report conditions read through m_Joken by the SQL builders and the calculation methods.
    ''' KikanFr and KikanTo are eight-character yyyyMMdd strings: they are compared as text, split
    ''' with Substring(0, 4) and Substring(4, 4), and parsed by Com06_ToDate in YMD form. An empty
    ''' HinCdFr, HinCdTo, BnrCd or HinKbn1 to HinKbn5 adds no filter for that field.
    ''' </summary>
    Public Structure Joken
        Public Tyohyo As TyohyoSyu
        ''' <summary>
        ''' When False, SetData_Ritu folds all rows of a product into one; when True the rows stay
        ''' per KANRI_NO and the product query also orders by KANRI_NO.
        ''' </summary>
        Public TanpinOn As Boolean
        ''' <summary>
        ''' When True, MakeSql_Read_UriKin also sums the GYO_SYU_FL = 1 lines that share a sale
        ''' line's DATA_NO and MEI_SEQ.
        ''' </summary>
        Public Fukumu_Kihon As Boolean
        Public KikanFr As String
        Public KikanTo As String
        Public HinCdFr As String
        Public HinCdTo As String
        Public BnrCd As String
        Public SortType As enmSort
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        ''' <summary>
        ''' Each Jogai flag makes MakeDt_HyojiGroup drop a row whose matching column is zero:
        ''' TYOBO_NISSU, SYUTOKU_KIN, KAISYU_KIN or KAISYU_KIN_ALL. Dropped rows also stay out of
        ''' every total.
        ''' </summary>
        Public Jogai_Zaiko0 As Boolean
        Public Jogai_Syutoku0 As Boolean
        Public Jogai_Kaisyu0 As Boolean
        Public Jogai_Kaisyu0_All As Boolean

        ''' <summary>
        ''' Defaults: product report, KADO_RITU descending, GYO_SYU_FL 1 lines included, no range or
        ''' classification filter and no exclusions.
        ''' </summary>
        Public Sub Initialize()
            Me.Tyohyo = TyohyoSyu.Hin
            Me.TanpinOn = False
            Me.Fukumu_Kihon = True
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.HinCdFr = ""
            Me.HinCdTo = ""
            Me.BnrCd = ""
            Me.SortType = enmSort.KadoRitu_Desc
            Me.HinKbn1 = ""
            Me.HinKbn2 = ""
            Me.HinKbn3 = ""
            Me.HinKbn4 = ""
            Me.HinKbn5 = ""
            Me.Jogai_Zaiko0 = False
            Me.Jogai_Syutoku0 = False
            Me.Jogai_Kaisyu0 = False
            Me.Jogai_Kaisyu0_All = False
        End Sub
    End Structure

#End Region

#Region " 帳票データ取得（Main） "
    ''' <summary>
    ''' 帳票作成用データを読み込みます。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    Function GetData(ByRef PO_ErrMsg As String) As Integer
        ' Runs the build in a fixed order and returns 0 only after every step succeeded; any
        ' failure, exception or cancel leaves -255. After each step comes a progress tick, then
        ' Application.DoEvents so the progress form can handle its cancel button, then a
        ' CancelClicked check that stops with a cancel message. Exit Try jumps to the Finally
        ' block, which disposes m_dsTmp in every case. m_ds keeps whatever tables were built
        ' before the stop.
        Dim rtn As Integer = -255
        Dim strSQL As New StringBuilder

        Try
            PO_ErrMsg = ""

            ' 出力用テーブルクリア
            m_ds = New DataSet
            ' Both DataSets are replaced so that no table from a previous run remains.
            m_dsTmp = New DataSet

            ' グループ合計、会社合計配列初期化
            SumArr_Init(enmKei.GrpKei)
            ' The company slot is cleared only here, so it adds up across every group
            ' MakeDt_HyojiGroup processes; the group slot is cleared again at the start of each
            ' group.
            SumArr_Init(enmKei.KaiKei)

            ' The first argument 10 matches the ten CountUp(0) calls that follow the loading
            ' steps.
            m_frmSyori.SetBarValue(10, 0, 0)

            '========================================
            '①対象商品データ取得
            '========================================
            strSQL.Length = 0

            strSQL.Length = 0

            ' Loads one row per product, or per product and KANRI_NO, with zeroed day, amount and
            ' rate columns that the later steps overwrite.
            strSQL.Append(MakeSql_Read_M52_HIN())
            ' A negative result from ExecuteAdapter counts as a load failure, with a message
            ' naming the table.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "HIN_MST") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（商品マスタ）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read; every later step repeats this pattern.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '②出荷データ取得
            '========================================
            strSQL.Length = 0

            ' Loads shipments that were out at some point in the period; SetData_KadoNissu later
            ' writes each one's quantity-days into its KADO_NISSU.
            strSQL.Append(MakeSql_Read_Syukka())
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "SYUKKA") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（出荷データ）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '②-２返却データ取得
            '========================================
            strSQL.Length = 0

            ' Loads returns up to KikanTo; SetData_KadoNissu matches them to shipments by
            ' SYUKKA_DATA_NO.
            strSQL.Append(MakeSql_Read_Henk())
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "HENK") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（返却データ）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '③帳簿在庫データ取得
            '========================================
            strSQL.Length = 0
            ' Loads R31_SOUKO_HIN movements up to KikanTo, which SetData_TyoboNissu replays per
            ' row to get stock quantity-days.
            strSQL.Append(MakeSql_Read_Tyobo())
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "TYOBO") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（帳簿在庫）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '④売上金額　単品（期間内）データ取得
            '========================================
            strSQL.Length = 0
            ' The pair True, 1 selects TANPIN_FL = 1 sales dated from KikanFr to KikanTo.
            strSQL.Append(MakeSql_Read_UriKin(True, 1))
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "URI") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（期間内　売上金額　単品）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '④売上金額　単品以外（期間内）データ取得
            '========================================
            strSQL.Length = 0
            ' The TANPIN_FL = 0 sales go under the same table name URI as the previous query, and
            ' SetData_CopyToHinMst reads current sales only from that one table.
            strSQL.Append(MakeSql_Read_UriKin(False, 1))
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "URI") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（期間内　売上金額　単品以外）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '⑤前年売上金額　単品（期間内）データ取得
            '========================================
            strSQL.Length = 0
            ' Type 2 moves both period bounds back one year; both product kinds again share the
            ' table name URI_ZEN.
            strSQL.Append(MakeSql_Read_UriKin(True, 2))
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "URI_ZEN") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（前年　売上金額　単品）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '⑤前年売上金額　単品以外（期間内）データ取得
            '========================================
            strSQL.Length = 0
            strSQL.Append(MakeSql_Read_UriKin(False, 2))
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "URI_ZEN") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（前年　売上金額　単品以外）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '⑥全期間　売上金額　単品データ取得
            '========================================
            strSQL.Length = 0
            ' Type 0 adds no period bound, so these sums run from each item's acquisition date or
            ' from gunyZAIKO_KAISI_YMD, and feed the rate against SYUTOKU_KIN.
            strSQL.Append(MakeSql_Read_UriKin(True, 0))
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "URI_ALL") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（全期間　売上金額　単品）"
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '========================================
            '⑥全期間　売上金額　単品以外データ取得
            '========================================
            strSQL.Length = 0
            strSQL.Append(MakeSql_Read_UriKin(False, 0))
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "URI_ALL") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（全期間　売上金額　単品以外）"
                Exit Try
            End If
            '========================================

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '========================================
            '⑦単品稼働のあるデータは、カウントテーブルを商品ごとに集計する
            '========================================

            m_frmSyori.SetBarValue(7, 0, 0)

            '出荷データの稼働日数をセット
            If SetData_KadoNissu(PO_ErrMsg) < 0 Then
                ' On failure SetData_KadoNissu has already set PO_ErrMsg itself.
                Exit Try
            End If

            ' The seven CountUp(1) calls from here on match SetBarValue(7, 0, 0).
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '帳簿在庫の稼働総日数をセット
            If SetData_TyoboNissu(PO_ErrMsg) < 0 Then
                ' SetData_TyoboNissu shows its own error in a message box and leaves PO_ErrMsg
                ' alone, so this exit returns -255 with the message still empty.
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            'カウントを商品テーブルから集計テーブルにコピー
            If SetData_CopyToHinMst(PO_ErrMsg) < 0 Then
                ' SetData_CopyToHinMst reports errors the same way, through a message box rather
                ' than PO_ErrMsg.
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '集計テーブルの各数　を集計し、パーセントを求める
            If SetData_Ritu(PO_ErrMsg) < 0 Then
                ' SetData_Ritu must come after the copy step, because its merge and rates read the
                ' sums written there; it also reports errors only by message box.
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '========================================
            'BNR帳票の場合、商品分類マスタを読み込む
            '========================================
            If m_Joken.Tyohyo = TyohyoSyu.Bnr1Hin Then
                ' 対象商品データ取得
                strSQL.Length = 0
                ' Loads the level-1 classifications that drive one MakeDt_HyojiGroup call each;
                ' the Hin report never creates the GROUP table.
                strSQL.Append(MakeSql_Read_M51_HIN_BNR())
                If gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsTmp, "GROUP") < 0 Then
                    PO_ErrMsg = "商品分類マスタの読み込みに失敗しました"
                    Exit Try
                End If
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '========================================
            '⑧各帳票表示用テーブルとデータを作成する(MakeDt_)
            '========================================
            Dim dtNow As DataTable
            ' The Hin report makes a single call with an empty group code, so only the company
            ' total follows its rows. The Bnr1Hin report makes one call per classification in code
            ' order; a classification whose rows are all excluded yields no table.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                    '商品テーブルから商品コードを取得し、表示用データ取得
                    If MakeDt_HyojiGroup("", "", PO_ErrMsg) < 0 Then
                        Exit Try
                    End If

                Case TyohyoSyu.Bnr1Hin
                    '商品分類マスタから分類コードを取得し、表示用データ取得
                    For i As Integer = 0 To m_dsTmp.Tables("GROUP").Rows.Count - 1
                        With m_dsTmp.Tables("GROUP").Rows(i)
                            ' The trimmed code and name become the output table name, the GROUP_CD
                            ' filter and the total row label.
                            If MakeDt_HyojiGroup(.Item("GROUP_CD").ToString.Trim, .Item("GROUP_NM").ToString.Trim, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End With
                    Next
            End Select

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '◆会社計作成
            If m_ds.Tables.Count <> 0 Then
                ' The company total goes at the end of the last output table, using the GROUP_CD
                ' of that table's first row and the name gstrKaiRyk. Rows(0) always exists because
                ' only non-empty tables are added. When every row was excluded, m_ds has no table
                ' and no company total is made.
                dtNow = m_ds.Tables(m_ds.Tables.Count - 1)
                If AddDr_Gokei(CType(dtNow.Rows(0).Item("GROUP_CD"), String), gstrKaiRyk, enmKei.KaiKei, dtNow, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is GetData itself, so the message ends with this module's type and the
            ' method name.
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        Finally
            ' Runs on success, failure and cancel alike; m_dsTmp is Nothing afterwards until the
            ' next GetData recreates it at its start.
            If Not m_dsTmp Is Nothing Then
                Try
                    m_dsTmp.Dispose()
                    m_dsTmp = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try

        Return rtn
    End Function
#End Region

#Region " 作成用データSELECT SQL文 "

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープします。
    ''' </summary>
    ''' <param name="PI_Value">[in]埋め込む値</param>
    ''' <returns>エスケープした文字列</returns>
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. O'B
        ' becomes O''B; Nothing gives an empty string.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 商品マスタSQL文の生成
    ''' </summary>
    '''<returns>生成したSQL文字列</returns>
    Function MakeSql_Read_M52_HIN() As String
        ' Builds the product query for HIN_MST. The join to M57_TANPIN on HIN_CD alone gives one
        ' row per KANRI_NO for products that have M57_TANPIN rows, and one row with KANRI_NO ''
        ' for products that have none. The constant columns only create the fields that
        ' SetData_TyoboNissu, SetData_CopyToHinMst and SetData_Ritu fill later.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.AppendLine("SELECT ")
        ' Hin leaves GROUP_CD empty; Bnr1Hin takes HIN_BNR_CD1, which MakeDt_HyojiGroup matches
        ' against the codes in the GROUP table.
        If m_Joken.Tyohyo = TyohyoSyu.Hin Then
            strSQL.AppendLine(" '' AS GROUP_CD, ")
            strSQL.AppendLine(" '' AS GROUP_NM, ")
        Else
            strSQL.AppendLine(" M52.HIN_BNR_CD1 AS GROUP_CD, ")
            strSQL.AppendLine(" IsNull(M51.HIN_BNR_NM, '') AS GROUP_NM, ")
        End If
        strSQL.AppendLine(" M52.HIN_CD, ")
        strSQL.AppendLine(" M52.HIN_NM, ")
        strSQL.AppendLine(" M52.HIN_RM, ")
        strSQL.AppendLine(" M52.TANPIN_FL, ")
        strSQL.AppendLine(" M52.HSIR_TNK_NUKI, ")
        strSQL.AppendLine(" IsNull(M57.KANRI_NO, '') AS KANRI_NO, ")
        ' For TANPIN_FL = 1 the acquisition amount is the M57_TANPIN SYUTOKU_KIN of the same
        ' HIN_CD and KANRI_NO acquired by KikanTo. Otherwise it is (R31 quantity plus inbound
        ' quantity) times HSIR_TNK_NUKI, plus the purchase amount. For example, 10 plus 5 at 200
        ' with 1,000 of purchases gives 4,000.
        strSQL.AppendLine(" (CASE WHEN M52.TANPIN_FL = 1 THEN IsNull(M57_2.SYUTOKU_KIN, 0) ")
        strSQL.AppendLine("  ELSE ( ((IsNull(RUI.SUR,0) + IsNull(NYUKO.NYUKO_SUR, 0)) * M52.HSIR_TNK_NUKI) + IsNull(SIR.SIR_KIN,0)) END) AS SYUTOKU_KIN, ")
        strSQL.AppendLine(" IsNull(RUI.SUR, 0) AS KAISI_SUR, ")
        strSQL.AppendLine(" M52.SIYO_KBN, ")
        strSQL.AppendLine(" 0 AS KADO_NISSU, ")
        strSQL.AppendLine(" 0 AS TYOBO_NISSU, ")
        strSQL.AppendLine(" 0.00 AS KADO_RITU, ")
        ' The decimal(18,0) casts make these amount columns decimal, so the CDec sums written
        ' later are stored as decimals.
        strSQL.AppendLine("  CAST(0 AS decimal(18,0)) AS KAISYU_KIN, ")
        strSQL.AppendLine("  CAST(0 AS decimal(18,0)) AS KAISYU_KIN_ZEN, ")
        strSQL.AppendLine(" 0.00 AS ZENNEN_HI, ")
        strSQL.AppendLine(" CAST(0 AS decimal(18,0)) AS KAISYU_KIN_ALL, ")
        strSQL.AppendLine(" 0.00 AS KAISYU_RITU ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M52_HIN AS M52 ")
        strSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51 ON ")
        strSQL.AppendLine("  M51.HIN_BNR_KBN = '1' AND ")
        ' Each join and subquery repeats the KAISYA_CD condition, so rows of other companies do
        ' not match.
        strSQL.AppendLine("  M51.HIN_BNR_CD = M52.HIN_BNR_CD1 AND M51.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M57_TANPIN AS M57 ON ")
        strSQL.AppendLine("  M57.HIN_CD = M52.HIN_CD AND M57.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M57_TANPIN AS M57_2 ON ")
        strSQL.AppendLine("  M57_2.SYUTOKU_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
        strSQL.AppendLine("  M57_2.HIN_CD = M57.HIN_CD AND ")
        strSQL.AppendLine("  M57_2.KANRI_NO = M57.KANRI_NO AND ")
        strSQL.AppendLine("  M57_2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" /* 倉庫商品累計　ここから */ ")
        strSQL.AppendLine(" LEFT JOIN ( ")
        ' Sums quantity per product from R31_SOUKO_HIN where HIN_SYU_BNR = 62, up to KikanTo with
        ' no lower date bound; the product-code range is repeated here to narrow the subquery.
        strSQL.AppendLine("  SELECT HIN_CD, SUM(SUR) AS SUR FROM R31_SOUKO_HIN ")
        strSQL.AppendLine("  WHERE ")
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If
        strSQL.AppendLine("  HIN_SYU_BNR = 62 AND ")
        strSQL.AppendLine("  INOUT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
        strSQL.AppendLine("  KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        strSQL.AppendLine("  GROUP BY HIN_CD ")
        strSQL.AppendLine(" ) AS RUI ON ")
        strSQL.AppendLine("  RUI.HIN_CD = M52.HIN_CD")
        strSQL.AppendLine(" /* 倉庫商品累計　ここまで */ ")
        strSQL.AppendLine(" /* 入庫データ取得　ここから */ ")
        strSQL.AppendLine(" LEFT JOIN ( ")
        ' MakeSql_Read_NyukoSur and MakeSql_Read_SirKin return whole SELECTs that are embedded as
        ' derived tables joined on HIN_CD. Both cover only TANPIN_FL = 0, the branch of the CASE
        ' that uses them.
        strSQL.AppendLine(MakeSql_Read_NyukoSur())
        strSQL.AppendLine(" ) AS NYUKO ON ")
        strSQL.AppendLine("  NYUKO.HIN_CD = M52.HIN_CD")
        strSQL.AppendLine(" /* 入庫データ取得　ここまで */ ")
        strSQL.AppendLine(" /* 仕入データ取得　ここから */ ")
        strSQL.AppendLine(" LEFT JOIN ( ")
        strSQL.AppendLine(MakeSql_Read_SirKin())
        strSQL.AppendLine(" ) AS SIR ON ")
        strSQL.AppendLine("  SIR.HIN_CD = M52.HIN_CD")
        strSQL.AppendLine(" /* 仕入データ取得　ここまで */ ")
        strSQL.AppendLine("WHERE ")
        ' Each optional filter appends a condition ending in AND, and the fixed KAISYA_CD
        ' condition at the end closes the chain, so the WHERE clause stays valid whichever filters
        ' are empty. The other builders use the same pattern.
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" M52.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" M52.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.HinKbn5) & "' AND")
        End If
        strSQL.AppendLine(" M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")

        ' Rows come out grouped by HIN_CD, which SetData_Ritu needs when it merges neighbouring
        ' rows of one product; KANRI_NO joins the order only when rows stay per item.
        strSQL.AppendLine("ORDER BY M52.HIN_CD " & CStr(IIf(m_Joken.TanpinOn, ", M57.KANRI_NO ", "")))
        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 出荷データSQL文の生成
    ''' </summary>
    ''' <returns>生成したSQL文字列</returns>
    Function MakeSql_Read_Syukka() As String
        ' Builds the shipment query for SYUKKA. A shipment qualifies when it started by KikanTo
        ' and HEN_SUMI_YMD is empty or falls on or after KikanFr. KIKAKU is aliased KANRI_NO so
        ' later Compute calls can sum per item, and KADO_NISSU starts at 0 for SetData_KadoNissu
        ' to fill.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D08.SYUKKA_DATA_NO, ")
        strSQL.AppendLine(" D08.HIN_CD, ")
        strSQL.AppendLine(" D08.KIKAKU AS KANRI_NO, ")
        strSQL.AppendLine(" D08.SYUKKA_SUR, ")
        strSQL.AppendLine(" D08.START_YMD, ")
        strSQL.AppendLine(" 0 AS KADO_NISSU ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D08_SYUKKA AS D08 ")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("  M52.HIN_CD = D08.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
        strSQL.AppendLine("  M62.HIN_SYU_CD = D08.HIN_SYU_CD AND M62.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine("WHERE ")
        ' Dates are yyyyMMdd text, so string order equals date order, e.g. '20250331' <
        ' '20250401'.
        strSQL.AppendLine(" D08.START_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
        strSQL.AppendLine(" (D08.HEN_SUMI_YMD = '' OR ")
        strSQL.AppendLine("  '" & SqlStr(m_Joken.KikanFr) & "' <= D08.HEN_SUMI_YMD) AND ")
        ' These conditions on the left-joined M52 and M62 also drop shipments with no matching
        ' master row, since a NULL column fails the comparison.
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        strSQL.AppendLine(" M62.HIN_SYU_BNR >= 101 AND ")

        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" D08.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" D08.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If
        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.HinKbn5) & "' AND")
        End If
        strSQL.AppendLine(" D08.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 返却データSQL文の生成
    ''' </summary>
    ''' <returns>生成したSQL文字列</returns>
    Function MakeSql_Read_Henk() As String
        ' Builds the returns query for HENK: shipment number, end date and quantity up to KikanTo,
        ' filtered only by product-code range. Extra returns do no harm, because SetData_KadoNissu
        ' only selects returns by the number of each loaded shipment.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D13.SYUKKA_DATA_NO, ")
        strSQL.AppendLine(" D13.END_YMD, ")
        strSQL.AppendLine(" D13.HENK_SUR ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D13_HENKYAK AS D13 ")
        strSQL.AppendLine(" LEFT JOIN D08_SYUKKA AS D08 ON ")
        strSQL.AppendLine("  D08.SYUKKA_DATA_NO = D13.SYUKKA_DATA_NO AND D08.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine("WHERE ")
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" D08.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" D08.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If
        strSQL.AppendLine(" D13.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
        strSQL.AppendLine(" D13.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 帳簿在庫SQL文の生成
    ''' </summary>
    ''' <returns>生成したSQL文字列</returns>
    Function MakeSql_Read_Tyobo() As String
        ' Builds the movement query for TYOBO: R31_SOUKO_HIN rows with HIN_SYU_BNR below 91, dated
        ' from gunyZAIKO_KAISI_YMD to KikanTo. SetData_TyoboNissu adds SUR up as a running
        ' balance, so movements before KikanFr still set the opening balance of the period.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" RUI.HIN_CD, ")
        strSQL.AppendLine(" RUI.KANRI_NO, ")
        strSQL.AppendLine(" RUI.INOUT_YMD, ")
        strSQL.AppendLine(" RUI.SUR AS SUR ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" R31_SOUKO_HIN AS RUI ")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("  M52.HIN_CD = RUI.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        strSQL.AppendLine(" RUI.HIN_SYU_BNR < 91 AND ")
        strSQL.AppendLine(" RUI.INOUT_YMD >= '" & SqlStr(gunyZAIKO_KAISI_YMD) & "' AND ")
        strSQL.AppendLine(" RUI.INOUT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" RUI.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" RUI.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If

        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.HinKbn5) & "' AND")
        End If
        strSQL.AppendLine(" RUI.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 売上金額SQL文の生成
    ''' </summary>
    ''' <param name="PI_getTanpin">[in]Boolean：True=単品、False=それ以外</param>
    ''' <param name="PI_KikanType">[in]Integer：0=全期間、1=指定期間、2=指定期間の前年</param>
    ''' <returns>生成したSQL文字列</returns>
    Function MakeSql_Read_UriKin(ByVal PI_getTanpin As Boolean, ByVal PI_KikanType As Integer) As String
        ' Builds a sales query that sums ZEIOFF per HIN_CD and KIKAKU (as KANRI_NO) for headers
        ' whose KEIJO_FL equals FKDef.genmKeijoFl.Zumi. D12 supplies only GYO_SYU_FL = 0 lines.
        ' The self-join D12_2 on DATA_NO and MEI_SEQ sets which lines' amounts are summed: type 0
        ' only, or types 0 and 1 when Fukumu_Kihon is set. PI_getTanpin picks TANPIN_FL 1 or 0 and
        ' PI_KikanType the date window.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D12.HIN_CD, ")
        strSQL.AppendLine(" D12.KIKAKU AS KANRI_NO, ")
        strSQL.AppendLine(" SUM(IsNull(D12_2.ZEIOFF,0)) AS KAISYU_KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" D12_URI_BD AS D12 ")
        strSQL.AppendLine(" LEFT JOIN D11_URI_HD AS D11 ON ")
        strSQL.AppendLine("  D11.DATA_NO = D12.DATA_NO AND D11.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12_2 ON ")
        If m_Joken.Fukumu_Kihon = False Then
            strSQL.AppendLine(" D12_2.GYO_SYU_FL = 0 AND ")
        Else
            strSQL.AppendLine(" (D12_2.GYO_SYU_FL = 0 OR ")
            strSQL.AppendLine(" D12_2.GYO_SYU_FL = 1) AND ")
        End If
        strSQL.AppendLine("  D12_2.DATA_NO = D12.DATA_NO AND D12_2.MEI_SEQ = D12.MEI_SEQ AND D12_2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("  M52.HIN_CD = D12.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        If PI_getTanpin = True Then                             ' 2018/06/12 Mod
            strSQL.AppendLine(" LEFT JOIN M57_TANPIN AS M57 ON ")
            strSQL.AppendLine("  M57.HIN_CD = D12.HIN_CD AND M57.KANRI_NO = D12.KIKAKU AND M57.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        End If
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        strSQL.AppendLine(" D12.GYO_SYU_FL = 0 AND ")
        If PI_getTanpin = True Then
            strSQL.AppendLine(" M52.TANPIN_FL = 1 AND ")
            ' A TANPIN_FL = 1 item counts only sales dated on or after its own SYUTOKU_YMD; other
            ' products count sales from gunyZAIKO_KAISI_YMD.
            strSQL.AppendLine(" M57.SYUTOKU_YMD <= D11.DEN_YMD AND ")
        Else
            strSQL.AppendLine(" M52.TANPIN_FL = 0 AND ")
            strSQL.AppendLine(" '" & SqlStr(gunyZAIKO_KAISI_YMD) & "' <= D11.DEN_YMD AND ")
        End If
        ' Type 0 has no Case and adds no period bound; any value other than 1 or 2 behaves the
        ' same.
        Select Case PI_KikanType
            Case 1
                strSQL.AppendLine(" '" & SqlStr(m_Joken.KikanFr) & "' <= D11.DEN_YMD AND ")
                strSQL.AppendLine(" D11.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
            Case 2

                ' Subtracts one from the four-digit year and keeps the month and day text, e.g.
                ' '20250401' gives '20240401'. '20240229' gives '20230229', which still works as a
                ' text bound. Both strings need at least eight characters or Substring throws.
                strSQL.AppendLine(" '" & CInt(m_Joken.KikanFr.Substring(0, 4)) - 1 & SqlStr(m_Joken.KikanFr.Substring(4, 4)) & "' <= D11.DEN_YMD AND ")
                strSQL.AppendLine(" D11.DEN_YMD <= '" & CInt(m_Joken.KikanTo.Substring(0, 4)) - 1 & SqlStr(m_Joken.KikanTo.Substring(4, 4)) & "' AND ")
        End Select

        strSQL.AppendLine(" D11.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")

        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" D12.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" D12.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If

        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.HinKbn5) & "' AND")
        End If
        strSQL.AppendLine(" D12.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        ' One row per product and KIKAKU value, so TANPIN_FL = 1 items get a sum per KANRI_NO.
        strSQL.AppendLine("GROUP BY D12.HIN_CD, D12.KIKAKU ")
        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 入庫数取得SQL文の生成
    ''' </summary>
    ''' <returns>作成したSQL文</returns>
    Function MakeSql_Read_NyukoSur() As String
        ' Builds the inbound subquery used in MakeSql_Read_M52_HIN: SUM(SUR) per TANPIN_FL = 0
        ' product on D41 slips with DENKU_CD '711', dated from gunyZAIKO_KAISI_YMD to KikanTo. The
        ' constant KANRI_NO column plays no part in the join, which uses HIN_CD alone.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D42.HIN_CD, ")
        strSQL.AppendLine(" '' KANRI_NO, ")
        strSQL.AppendLine(" SUM(D42.SUR) AS NYUKO_SUR ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" D42_NYUSYU_BD AS D42 ")
        strSQL.AppendLine(" LEFT JOIN D41_NYUSYU_HD AS D41 ON ")
        strSQL.AppendLine("  D41.DATA_NO = D42.DATA_NO AND D41.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("  M52.HIN_CD = D42.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        strSQL.AppendLine(" M52.TANPIN_FL = 0 AND ")
        strSQL.AppendLine(" D41.DENKU_CD = '711' AND ")
        strSQL.AppendLine(" '" & SqlStr(gunyZAIKO_KAISI_YMD) & "' <= D41.DEN_YMD AND ")
        strSQL.AppendLine(" D41.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")

        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" D42.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" D42.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If

        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.HinKbn5) & "' AND")
        End If

        strSQL.AppendLine(" D42.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        strSQL.AppendLine("GROUP BY D42.HIN_CD ")
        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 仕入額取得SQL文の生成
    ''' </summary>
    ''' <returns>作成したSQL文</returns>
    Function MakeSql_Read_SirKin() As String
        ' Builds the purchase subquery used in MakeSql_Read_M52_HIN: SUM(ZEIOFF) per TANPIN_FL = 0
        ' product on D31 headers whose KEIJO_FL equals the Zumi value, dated from
        ' gunyZAIKO_KAISI_YMD to KikanTo.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D32.HIN_CD, ")
        strSQL.AppendLine(" '' KANRI_NO, ")
        strSQL.AppendLine(" SUM(D32.ZEIOFF) AS SIR_KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" D32_SIR_BD AS D32 ")
        strSQL.AppendLine(" LEFT JOIN D31_SIR_HD AS D31 ON ")
        strSQL.AppendLine("  D31.DATA_NO = D32.DATA_NO AND D31.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
        strSQL.AppendLine("  M52.HIN_CD = D32.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine(" M52.ZAIKO_YOUHI = 1 AND ")
        strSQL.AppendLine(" M52.TANPIN_FL = 0 AND ")
        strSQL.AppendLine(" '" & SqlStr(gunyZAIKO_KAISI_YMD) & "' <= D31.DEN_YMD AND ")
        strSQL.AppendLine(" D31.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
        strSQL.AppendLine(" D31.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")

        If m_Joken.HinCdFr <> "" Then
            strSQL.AppendLine(" D32.HIN_CD >= '" & SqlStr(m_Joken.HinCdFr) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            strSQL.AppendLine(" D32.HIN_CD <= '" & SqlStr(m_Joken.HinCdTo) & "' AND")
        End If

        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.BnrCd) & "' AND ")
        End If
        If m_Joken.HinKbn1 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.HinKbn1) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.HinKbn2) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.HinKbn3) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.HinKbn4) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            strSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.HinKbn5) & "' AND")
        End If
        strSQL.AppendLine(" D32.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        strSQL.AppendLine("GROUP BY D32.HIN_CD ")
        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 商品分類マスタSQL文の生成
    ''' </summary>
    ''' <returns>生成したSQL文字列</returns>
    Function MakeSql_Read_M51_HIN_BNR() As String
        ' Builds the GROUP query: level '1' classifications of the company, narrowed to BnrCd when
        ' given. The columns are aliased GROUP_CD and GROUP_NM to match HIN_MST.
        Dim strSQL As New StringBuilder
        strSQL.Length = 0

        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" HIN_BNR_CD AS GROUP_CD, ")
        strSQL.AppendLine(" HIN_BNR_NM AS GROUP_NM ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M51_HIN_BNR ")
        strSQL.AppendLine(" WHERE ")
        strSQL.AppendLine(" HIN_BNR_KBN = '1' AND ")
        If m_Joken.BnrCd <> "" Then
            strSQL.AppendLine(" HIN_BNR_CD = '" & SqlStr(m_Joken.BnrCd) & "' AND")
        End If
        strSQL.AppendLine(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")
        ' The code order sets the order in which output tables are added, so the company total
        ' lands in the table with the highest code that kept rows.
        strSQL.AppendLine("ORDER BY HIN_BNR_CD ")

        Return strSQL.ToString
    End Function

#End Region

#Region " 作成用データの追加処理 "
    ''' <summary>
    ''' 集計テーブルに表示データを追加する
    ''' </summary>
    ''' <param name="PI_GropuCd">追加するグループの出力分類1コード</param>
    ''' <param name="PI_GropuNm">追加するグループの出力分類1名</param>
    ''' <param name="PO_ErrMsg">出力エラーメッセージ</param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    Function MakeDt_HyojiGroup(ByVal PI_GropuCd As String, ByVal PI_GropuNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds one output table for a group. The group's sorted HIN_MST rows that pass the
        ' exclusion flags are copied into a clone of HIN_MST and added to both the group and
        ' company sums. The table goes into m_ds only when at least one row passed, and with a
        ' non-empty group code it ends with a group total. Returns 0, or -255 with PO_ErrMsg set.
        Dim rtn As Integer = -255
        Dim drAry() As DataRow = Nothing

        Try
            PO_ErrMsg = ""

            ' Clears only the group slot, so each group total starts from zero while the company
            ' slot keeps adding up.
            SumArr_Init(enmKei.GrpKei)

            Dim dt As DataTable     '表示データテーブル
            ' Clone copies the columns but no rows.
            dt = m_dsTmp.Tables("HIN_MST").Clone
            dt.TableName = PI_GropuCd

            Dim strSort As String = ""


            ' Each key is a rate column filled by SetData_Ritu; HIN_CD and KANRI_NO break ties so
            ' equal rates keep product order.
            Select Case m_Joken.SortType
                Case enmSort.KadoRitu_Desc
                    strSort = "KADO_RITU DESC, " & _
                                     "HIN_CD ASC, " & _
                                     "KANRI_NO ASC"
                Case enmSort.ZennenHi_Desc
                    strSort = "ZENNEN_HI DESC, " & _
                                     "HIN_CD ASC, " & _
                                     "KANRI_NO ASC"
                Case enmSort.KaisyuRitu_Desc
                    strSort = "KAISYU_RITU DESC, " & _
                                     "HIN_CD ASC, " & _
                                     "KANRI_NO ASC"
                Case Else
                    strSort = "HIN_CD ASC, " & _
                              "KANRI_NO ASC"
            End Select

            '帳票指定の場合、帳票対象のグループの商品を表示するようselect文を変更
            '商品別の場合、商品すべて
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                    drAry = m_dsTmp.Tables("HIN_MST").Select("", strSort)
                Case TyohyoSyu.Bnr1Hin
                    ' Only rows whose GROUP_CD equals this code; a row whose HIN_BNR_CD1 matches
                    ' no GROUP row appears in no table.
                    drAry = m_dsTmp.Tables("HIN_MST").Select("GROUP_CD = '" & PI_GropuCd & "'", strSort)
            End Select


            'データ取得し、表示データテーブルに作成
            '2023/02/28 02.77
            '2023/03/02 02.78 バグ対応。
            For i As Integer = 0 To drAry.Length - 1
                ' A row is kept only if none of the set flags finds its column zero; e.g. with
                ' Jogai_Zaiko0 set, a row with TYOBO_NISSU 0 is skipped even when it has sales.
                If Not (m_Joken.Jogai_Zaiko0 = True AndAlso CDec(drAry(i).Item("TYOBO_NISSU")) = 0) Then
                    If Not (m_Joken.Jogai_Syutoku0 = True AndAlso CDec(drAry(i).Item("SYUTOKU_KIN")) = 0) Then
                        If Not (m_Joken.Jogai_Kaisyu0 = True AndAlso CDec(drAry(i).Item("KAISYU_KIN")) = 0) Then
                            If Not (m_Joken.Jogai_Kaisyu0_All = True AndAlso CDec(drAry(i).Item("KAISYU_KIN_ALL")) = 0) Then
                                ' ImportRow copies the row and its values into dt and leaves
                                ' HIN_MST unchanged.
                                dt.ImportRow(drAry(i))

                                '2025/10/21 - 集計配列、会社合計
                                SumArr_Add(enmKei.GrpKei, drAry(i))
                                ' Only kept rows feed the sums, so the totals match the rows
                                ' shown.
                                SumArr_Add(enmKei.KaiKei, drAry(i))
                            End If
                        End If
                    End If
                End If
            Next

            If dt.Rows.Count <> 0 Then
                ' Hin passes an empty code and gets no group total; AndAlso keeps AddDr_Gokei from
                ' being called in that case.
                If PI_GropuCd <> "" AndAlso AddDr_Gokei(PI_GropuCd, PI_GropuNm, enmKei.GrpKei, dt, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                m_ds.Tables.Add(dt)
            End If

            rtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 出荷データの稼働日数をテンポラリテーブルにセット。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    Function SetData_KadoNissu(ByRef PO_ErrMsg As String) As Integer
        ' For each shipment, computes quantity-days inside the period and writes them to
        ' KADO_NISSU. The start is clipped to KikanFr. Each return, in END_YMD order, adds its
        ' quantity times the inclusive days to its end date if it ended on or after KikanFr, and
        ' always reduces the quantity still out. Any quantity left counts to KikanTo. For 20250401
        ' to 20250430, 10 from 20250301 with 4 returned on 20250410 gives 4 × 10 + 6 × 30 = 220.
        Dim rtn As Integer = -255

        Try
            Dim syukkaNO As Integer
            Dim syukkaSur As Decimal
            Dim kikanTo2 As String
            Dim kadoNissu As Long
            Dim date_Diff As Long
            Dim drSyukka As DataRow
            Dim syukkaStym As String
            Dim drsHenk() As DataRow

            For i As Integer = 0 To m_dsTmp.Tables("SYUKKA").Rows.Count - 1
                drSyukka = m_dsTmp.Tables("SYUKKA").Rows(i)

                kadoNissu = 0
                syukkaNO = CInt(drSyukka.Item("SYUKKA_DATA_NO"))
                syukkaStym = CStr(drSyukka.Item("START_YMD"))
                ' Text comparison of the yyyyMMdd strings keeps the later of START_YMD and
                ' KikanFr.
                If syukkaStym < m_Joken.KikanFr Then
                    syukkaStym = m_Joken.KikanFr
                End If
                syukkaSur = CDec(drSyukka.Item("SYUKKA_SUR"))

                '返却データが存在する場合、小さい日付から稼働日数算出
                drsHenk = m_dsTmp.Tables("HENK").Select("SYUKKA_DATA_NO = " & syukkaNO, "END_YMD ASC")
                For ii As Integer = 0 To drsHenk.Length - 1
                    kikanTo2 = CStr(drsHenk(ii).Item("END_YMD"))
                    ' A return before KikanFr adds no days, but its quantity is still subtracted
                    ' below, so it never counts toward the period.
                    If m_Joken.KikanFr <= kikanTo2 Then
                        ' DateDiff counts the days between the two dates, so +1 includes both
                        ' ends; a return on the start day counts one day.
                        date_Diff = DateDiff(DateInterval.Day, Com06_ToDate(syukkaStym, Com06.DATESTR_TYPE.YMD), Com06_ToDate(kikanTo2, Com06.DATESTR_TYPE.YMD))
                        kadoNissu += CLng(drsHenk(ii).Item("HENK_SUR")) * (date_Diff + 1)
                    End If
                    syukkaSur -= CDec(drsHenk(ii).Item("HENK_SUR"))
                Next

                ' Nothing is added when returns equal or exceed the shipped quantity.
                If syukkaSur > 0 Then
                    kikanTo2 = m_Joken.KikanTo
                    date_Diff = DateDiff(DateInterval.Day, Com06_ToDate(syukkaStym, Com06.DATESTR_TYPE.YMD), Com06_ToDate(kikanTo2, Com06.DATESTR_TYPE.YMD))
                    ' Convert.ToInt64 rounds the decimal product to a whole number.
                    kadoNissu += Convert.ToInt64(syukkaSur * (date_Diff + 1))
                End If

                drSyukka.Item("KADO_NISSU") = kadoNissu
            Next

            rtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 帳簿在庫の稼働日数をテンポラリテーブルにセット。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    Private Function SetData_TyoboNissu(ByRef PO_ErrMsg As String) As Integer
        ' For each HIN_MST row, replays its TYOBO movements in date order as a running balance and
        ' adds balance × inclusive days for each stretch inside the period, giving TYOBO_NISSU. It
        ' also sums SYUKKA.KADO_NISSU into the row, so SetData_KadoNissu must have run first.
        ' Errors go to a message box only. For 20250401 to 20250430, +5 on 20250315 and +3 on
        ' 20250410 give 5 × 9 + 8 × 21 = 213.
        Dim errMsg As String = ""
        Dim rtn As Integer = -255

        Dim sur As Decimal = 0
        Dim date_Diff As Decimal
        Dim tyoboNissu As Decimal = 0
        Dim inoutYmd As String = ""

        Try
            Dim hinCd As String
            Dim kanriNo As String
            Dim kikanFr2 As String
            Dim kikanTo2 As String
            Dim drsTyobo() As DataRow
            Dim drTmp As Object

            For i As Integer = 0 To m_dsTmp.Tables("HIN_MST").Rows.Count - 1
                With m_dsTmp.Tables("HIN_MST").Rows(i)

                    hinCd = CStr(.Item("HIN_CD")).Trim

                    kanriNo = CStr(.Item("KANRI_NO")).Trim
                    ' An empty KANRI_NO takes every movement of the product; a non-empty one
                    ' limits the movements to that item.
                    If kanriNo = "" Then
                        '単品以外は管理番号なし
                        drsTyobo = m_dsTmp.Tables("TYOBO").Select("HIN_CD = '" & hinCd & "'", "INOUT_YMD ASC")
                    Else
                        drsTyobo = m_dsTmp.Tables("TYOBO").Select("HIN_CD = '" & hinCd & "' AND KANRI_NO = '" & kanriNo & "'", "INOUT_YMD ASC")
                    End If

                    'テンポラリテーブルに作成・読み込んだ帳簿在庫データより帳簿総稼働日数を算出。
                    tyoboNissu = 0
                    ' The balance and the previous date restart for each row.
                    sur = 0
                    kikanFr2 = ""
                    kikanTo2 = ""

                    For i2 As Integer = 0 To drsTyobo.Length - 1

                        inoutYmd = CStr(drsTyobo(i2).Item("INOUT_YMD"))

                        ' A stretch is closed only when this movement is inside the period and an
                        ' earlier movement exists; before the first movement there is no balance
                        ' to count.
                        If inoutYmd >= m_Joken.KikanFr AndAlso Not kikanTo2 = "" Then
                            '処理開始日よりデータが小さい場合は、処理開始日に変換

                            If kikanTo2 < m_Joken.KikanFr Then
                                ' When the previous movement came before KikanFr, the stretch
                                ' starts at KikanFr, so days before the period are not counted.
                                kikanFr2 = m_Joken.KikanFr
                            Else
                                kikanFr2 = kikanTo2
                            End If

                            '前のデータの最終日とここのデータの日付が違う場合、１からでなく前データの最終日から計算する。

                            'DateDiffはこの日は含めない。ここのデータの日付の前日を期間の最終日とすると正しい結果を得る。
                            '20151106Add
                            '日付のデータ"20040101"をコンバートして、日付を１日引いてから戻す⇔
                            Dim dt As Date = Com06_ToDate(inoutYmd, Com06.DATESTR_TYPE.YMD)
                            ' The stretch ends the day before this movement, because the new
                            ' balance applies from this day in the next stretch or the tail. Two
                            ' movements on one day give -1 + 1 = 0 days.
                            dt = dt.AddDays(-1)
                            kikanTo2 = dt.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                            '⇦日付のデータ"20040101"をコンバートして、日付を１日引いてから戻す

                            date_Diff = DateDiff(DateInterval.Day, Com06_ToDate(kikanFr2, Com06.DATESTR_TYPE.YMD), Com06_ToDate(kikanTo2, Com06.DATESTR_TYPE.YMD))
                            tyoboNissu += Convert.ToInt64(sur * (date_Diff + 1))

                        End If

                        ' The balance changes only after the stretch before this movement was
                        ' counted with the old balance.
                        sur += CDec(drsTyobo(i2).Item("SUR"))

                        kikanTo2 = CStr(drsTyobo(i2).Item("INOUT_YMD"))

                    Next

                    '最後のデータ分の稼働日数を算出。
                    If kikanTo2 < m_Joken.KikanFr Then
                        ' The tail runs from the last movement, or from KikanFr if that movement
                        ' was earlier or there was none, through KikanTo. With no movements the
                        ' balance is 0 and nothing is added.
                        kikanFr2 = m_Joken.KikanFr
                    Else
                        kikanFr2 = kikanTo2
                    End If

                    kikanTo2 = m_Joken.KikanTo

                    date_Diff = DateDiff(DateInterval.Day, Com06_ToDate(kikanFr2, Com06.DATESTR_TYPE.YMD), Com06_ToDate(kikanTo2, Com06.DATESTR_TYPE.YMD))
                    tyoboNissu += Convert.ToInt64(sur * (date_Diff + 1))


                    .Item("TYOBO_NISSU") = tyoboNissu

                    'テンポラリテーブルに作成・読み込んだ出荷データより稼働延べ日数を算出してコピー。
                    If kanriNo = "" Then
                        '単品以外は管理番号なし
                        drTmp = m_dsTmp.Tables("SYUKKA").Compute("SUM(KADO_NISSU)", "HIN_CD = '" & hinCd & "'")
                    Else
                        drTmp = m_dsTmp.Tables("SYUKKA").Compute("SUM(KADO_NISSU)", "HIN_CD = '" & hinCd & "' AND KANRI_NO = '" & kanriNo & "'")
                    End If

                    ' Compute returns DBNull when no shipment matches, which is stored as 0.
                    If drTmp Is DBNull.Value Then
                        .Item("KADO_NISSU") = 0
                    Else
                        .Item("KADO_NISSU") = CDec(drTmp)
                    End If
                End With
            Next

            rtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            errMsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        Finally
            If errMsg <> "" Then
                ' The message box is the only error report; the caller sees just -255.
                MessageBox.Show(errMsg, "稼働率回収率表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' テンポラリテーブルに作成・読み込んだ出荷データより稼働延べ日数をコピー。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    ''' <remarks></remarks>
    Private Function SetData_CopyToHinMst(ByRef PO_ErrMsg As String) As Integer
        ' Fills each HIN_MST row by summing the work tables over the same HIN_CD and, for a
        ' non-empty KANRI_NO, the same KANRI_NO. It takes shipment quantity-days from SYUKKA,
        ' current sales from URI, previous-year sales from URI_ZEN and all-period sales from
        ' URI_ALL. No match gives DBNull from Compute, stored as 0. Errors are shown in a message
        ' box and PO_ErrMsg is left as it is.
        Dim errmsg As String = ""
        Dim rtn As Integer = -255
        Try
            Dim hinCd As String
            Dim kanriNo As String
            Dim drTmp As Object

            For i As Integer = 0 To m_dsTmp.Tables("HIN_MST").Rows.Count - 1
                With m_dsTmp.Tables("HIN_MST").Rows(i)
                    hinCd = CStr(.Item("HIN_CD")).Trim
                    kanriNo = CStr(.Item("KANRI_NO")).Trim
                    ' With no KANRI_NO the sums cover every KIKAKU value of the product.
                    If kanriNo = "" Then
                        '単品以外は管理番号なし
                        drTmp = m_dsTmp.Tables("SYUKKA").Compute("SUM(KADO_NISSU)", "HIN_CD = '" & hinCd & "'")
                    Else
                        drTmp = m_dsTmp.Tables("SYUKKA").Compute("SUM(KADO_NISSU)", "HIN_CD = '" & hinCd & "' AND KANRI_NO = '" & kanriNo & "'")
                    End If

                    If drTmp Is DBNull.Value Then
                        .Item("KADO_NISSU") = 0
                    Else
                        .Item("KADO_NISSU") = CDec(drTmp)
                    End If


                    '総収入額当期(単品)　⇐URIテーブル(単品)より取得。
                    '                                    URIテーブルHIN_CD,KANRI_NOをキーに合計して値を取得。
                    If kanriNo = "" Then
                        '単品以外は管理番号なし
                        drTmp = m_dsTmp.Tables("URI").Compute("SUM(KAISYU_KIN)", "HIN_CD = '" & hinCd & "'")
                    Else
                        drTmp = m_dsTmp.Tables("URI").Compute("SUM(KAISYU_KIN)", "HIN_CD = '" & hinCd & "' AND KANRI_NO = '" & kanriNo & "'")
                    End If

                    If drTmp Is DBNull.Value Then
                        .Item("KAISYU_KIN") = 0
                    Else
                        .Item("KAISYU_KIN") = CDec(drTmp)
                    End If


                    '総収入額前期(単品)　⇐URI_ZENテーブル(単品)より取得。
                    '                                         URI_ZENテーブルHIN_CD,KANRI_NOをキーに合計して値を取得。
                    If kanriNo = "" Then
                        '単品以外は管理番号なし
                        drTmp = m_dsTmp.Tables("URI_ZEN").Compute("SUM(KAISYU_KIN)", "HIN_CD = '" & hinCd & "'")
                    Else
                        drTmp = m_dsTmp.Tables("URI_ZEN").Compute("SUM(KAISYU_KIN)", "HIN_CD = '" & hinCd & "' AND KANRI_NO = '" & kanriNo & "'")
                    End If

                    If drTmp Is DBNull.Value Then
                        .Item("KAISYU_KIN_ZEN") = 0
                    Else
                        .Item("KAISYU_KIN_ZEN") = CDec(drTmp)
                    End If


                    '総収入額全期間(単品)　⇐URI_ALLテーブルより取得。
                    '                                        URI_ALLテーブルHIN_CD,KANRI_NOをキーに合計して値を取得。
                    If kanriNo = "" Then
                        '単品以外は管理番号なし
                        drTmp = m_dsTmp.Tables("URI_ALL").Compute("SUM(KAISYU_KIN)", "HIN_CD = '" & hinCd & "'")
                    Else
                        drTmp = m_dsTmp.Tables("URI_ALL").Compute("SUM(KAISYU_KIN)", "HIN_CD = '" & hinCd & "' AND KANRI_NO = '" & kanriNo & "'")
                    End If

                    If drTmp Is DBNull.Value Then
                        .Item("KAISYU_KIN_ALL") = 0
                    Else
                        .Item("KAISYU_KIN_ALL") = CDec(drTmp)
                    End If


                End With
            Next

            rtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            errmsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        Finally
            If Not errmsg = "" Then
                MessageBox.Show(errmsg, "稼働率回収率表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' 稼働率、全期間比をテンポラリテーブルにセット。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    Private Function SetData_Ritu(ByRef PO_ErrMsg As String) As Integer
        ' When TanpinOn is False, first folds rows of one product into one row. Then it sets three
        ' percentages per row, each 0 when its denominator is 0: KADO_NISSU / TYOBO_NISSU,
        ' KAISYU_KIN / KAISYU_KIN_ZEN and KAISYU_KIN_ALL / SYUTOKU_KIN, each times 100. Errors are
        ' shown in a message box only.
        Dim errmsg As String = ""
        Dim rtn As Integer = -255
        Try
            '単品を集約時
            If (Not m_Joken.TanpinOn) Then
                Dim drBefore As DataRow
                Dim drA As DataRow
                ' Walks backwards so RemoveAt(i) never shifts a row not yet visited. Only
                ' neighbours are compared, so this relies on HIN_MST being ordered by HIN_CD. With
                ' rows A1, A2 and A3 of one product, i = 2 adds A3 into A2 and removes it, then i
                ' = 1 adds the combined A2 into A1.
                For i As Integer = m_dsTmp.Tables("HIN_MST").Rows.Count - 1 To 1 Step -1
                    drA = m_dsTmp.Tables("HIN_MST").Rows(i)
                    drBefore = m_dsTmp.Tables("HIN_MST").Rows(i - 1)

                    If CType(drA.Item("HIN_CD"), String).Trim = CType(drBefore.Item("HIN_CD"), String).Trim Then
                        '同一商品なら前の行に集約して行削除
                        drBefore.Item("KADO_NISSU") = CDec(drBefore.Item("KADO_NISSU")) + CDec(drA.Item("KADO_NISSU"))
                        drBefore.Item("TYOBO_NISSU") = CDec(drBefore.Item("TYOBO_NISSU")) + CDec(drA.Item("TYOBO_NISSU"))
                        drBefore.Item("KAISYU_KIN") = CDec(drBefore.Item("KAISYU_KIN")) + CDec(drA.Item("KAISYU_KIN"))
                        drBefore.Item("KAISYU_KIN_ZEN") = CDec(drBefore.Item("KAISYU_KIN_ZEN")) + CDec(drA.Item("KAISYU_KIN_ZEN"))
                        drBefore.Item("KAISYU_KIN_ALL") = CDec(drBefore.Item("KAISYU_KIN_ALL")) + CDec(drA.Item("KAISYU_KIN_ALL"))
                        drBefore.Item("SYUTOKU_KIN") = CDec(drBefore.Item("SYUTOKU_KIN")) + CDec(drA.Item("SYUTOKU_KIN"))
                        ' The kept row keeps the first row's KANRI_NO and every other column that
                        ' is not summed.
                        m_dsTmp.Tables("HIN_MST").Rows.RemoveAt(i)
                    End If
                Next
            End If

            Dim kadoRitu As Decimal
            Dim zennenHi As Decimal
            Dim kaisyuKinRitu As Decimal
            Dim drA1 As DataRow
            For i As Integer = 0 To m_dsTmp.Tables("HIN_MST").Rows.Count - 1
                drA1 = m_dsTmp.Tables("HIN_MST").Rows(i)

                If CDec(drA1.Item("TYOBO_NISSU")) = 0 Then
                    kadoRitu = 0
                Else
                    ' Example: 220 shipped days against 300 stock days gives 73.333..., passed to
                    ' COM07_RoundDecimal with 2 as its second argument; the total rows in
                    ' AddDr_Gokei pass 1.
                    kadoRitu = CDec(COM07_RoundDecimal(CDec(drA1.Item("KADO_NISSU")) / CDec(drA1.Item("TYOBO_NISSU")) * 100, 2, Com07_RoundKbn.UpDown, False))
                End If
                drA1.Item("KADO_RITU") = kadoRitu

                If CDec(drA1.Item("KAISYU_KIN_ZEN")) = 0 Then
                    zennenHi = 0
                Else
                    zennenHi = CDec(COM07_RoundDecimal(CDec(drA1.Item("KAISYU_KIN")) / CDec(drA1.Item("KAISYU_KIN_ZEN")) * 100, 2, Com07_RoundKbn.UpDown, False))
                End If
                drA1.Item("ZENNEN_HI") = zennenHi

                If CDec(drA1.Item("SYUTOKU_KIN")) = 0 Then
                    kaisyuKinRitu = 0
                Else
                    kaisyuKinRitu = CDec(COM07_RoundDecimal(CDec(drA1.Item("KAISYU_KIN_ALL")) / CDec(drA1.Item("SYUTOKU_KIN")) * 100, 2, Com07_RoundKbn.UpDown, False))
                End If
                drA1.Item("KAISYU_RITU") = kaisyuKinRitu
            Next

            rtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            errmsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        Finally
            If Not errmsg = "" Then
                MessageBox.Show(errmsg, "稼働率回収率表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function
#End Region

#Region " 2025/10/21 - No.4459。 "

    ''' <summary>
    ''' Running sums of the six summed columns, with slot 0 for the current group and slot 1 for the
    ''' company. They live at module level so MakeDt_HyojiGroup can fill them row by row, and
    ''' AddDr_Gokei can read them when GetData and MakeDt_HyojiGroup ask for a total row.
    ''' </summary>
    Dim m_kadoNissu(1) As Decimal
    Dim m_tyoboNissu(1) As Decimal
    Dim m_kaisyuKin(1) As Decimal
    Dim m_kaisyuKinZen(1) As Decimal
    Dim m_kaisyuKinAll(1) As Decimal
    Dim m_syutokuKin(1) As Decimal

    ''' <summary>
    ''' Zeroes one slot in all six arrays; GetData clears both slots, and MakeDt_HyojiGroup clears
    ''' the group slot for each group.
    ''' </summary>
    Public Sub SumArr_Init(ByVal PI_keiIdx As enmKei)
        m_kadoNissu(PI_keiIdx) = 0
        m_tyoboNissu(PI_keiIdx) = 0
        m_kaisyuKin(PI_keiIdx) = 0
        m_kaisyuKinZen(PI_keiIdx) = 0
        m_kaisyuKinAll(PI_keiIdx) = 0
        m_syutokuKin(PI_keiIdx) = 0
    End Sub

    ''' <summary>
    ''' Adds a row's six values to one slot; CType to Decimal throws on DBNull, so every summed
    ''' column must hold a value.
    ''' </summary>
    Public Sub SumArr_Add(ByVal PI_keiIdx As enmKei, ByRef PI_dr As DataRow)
        m_kadoNissu(PI_keiIdx) += CType(PI_dr("KADO_NISSU"), Decimal)
        m_tyoboNissu(PI_keiIdx) += CType(PI_dr("TYOBO_NISSU"), Decimal)
        m_kaisyuKin(PI_keiIdx) += CType(PI_dr("KAISYU_KIN"), Decimal)
        m_kaisyuKinZen(PI_keiIdx) += CType(PI_dr("KAISYU_KIN_ZEN"), Decimal)
        m_kaisyuKinAll(PI_keiIdx) += CType(PI_dr("KAISYU_KIN_ALL"), Decimal)
        m_syutokuKin(PI_keiIdx) += CType(PI_dr("SYUTOKU_KIN"), Decimal)
    End Sub

    ''' <summary>
    ''' データテーブルに合計行を追加する
    ''' </summary>
    ''' <param name="PI_GroupCd">合計行のグループコード</param>
    ''' <param name="PI_GroupNm">合計行のグループ名</param>
    ''' <param name="PI_keiIdx">集計配列の種類</param>
    ''' <param name="PI_dtNow">合計行を追加するデータテーブル</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0 = 成功、-255 = 失敗</returns>
    Function AddDr_Gokei(ByVal PI_GroupCd As String, ByVal PI_GroupNm As String, ByVal PI_keiIdx As enmKei, ByRef PI_dtNow As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Appends a total row to PI_dtNow from one slot of the sum arrays. Its rates are
        ' recomputed from summed numerators and denominators, not averaged from row rates: rows of
        ' 100/200 and 50/100 give 150/300 = 50. Columns not set here keep NewRow's defaults.
        ' Returns 0 without adding a row when the table is empty.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_dtNow.Rows.Count = 0 Then
                rtn = 0
                Exit Try
            End If

            Dim drGokei As DataRow = PI_dtNow.NewRow

            drGokei.Item("GROUP_CD") = PI_GroupCd
            drGokei.Item("GROUP_NM") = PI_GroupNm
            drGokei.Item("HIN_CD") = ""
            drGokei.Item("HIN_NM") = "＊　" & PI_GroupNm & "計　＊"
            drGokei.Item("KANRI_NO") = ""
            drGokei.Item("KADO_NISSU") = m_kadoNissu(PI_keiIdx)
            drGokei.Item("TYOBO_NISSU") = m_tyoboNissu(PI_keiIdx)
            drGokei.Item("KAISYU_KIN") = m_kaisyuKin(PI_keiIdx)
            drGokei.Item("KAISYU_KIN_ZEN") = m_kaisyuKinZen(PI_keiIdx)
            drGokei.Item("KAISYU_KIN_ALL") = m_kaisyuKinAll(PI_keiIdx)
            drGokei.Item("SYUTOKU_KIN") = m_syutokuKin(PI_keiIdx)

            Dim kadoritsu As Decimal
            If m_tyoboNissu(PI_keiIdx) = 0 Then
                kadoritsu = 0
            Else
                ' Total rows pass 1 as the rounding argument, while detail rows in SetData_Ritu
                ' pass 2.
                kadoritsu = CDec(COM07_RoundDecimal((m_kadoNissu(PI_keiIdx) / m_tyoboNissu(PI_keiIdx)) * 100, 1, Com07_RoundKbn.UpDown, False))
            End If
            drGokei.Item("KADO_RITU") = kadoritsu

            Dim zennenhi As Decimal
            If m_kaisyuKinZen(PI_keiIdx) = 0 Then
                zennenhi = 0
            Else
                zennenhi = CDec(COM07_RoundDecimal((m_kaisyuKin(PI_keiIdx) / m_kaisyuKinZen(PI_keiIdx)) * 100, 1, Com07_RoundKbn.UpDown, False))
            End If
            drGokei.Item("ZENNEN_HI") = zennenhi

            Dim kaisyu_ritu As Decimal
            If m_syutokuKin(PI_keiIdx) = 0 Then
                kaisyu_ritu = 0
            Else
                kaisyu_ritu = CDec(COM07_RoundDecimal((m_kaisyuKinAll(PI_keiIdx) / m_syutokuKin(PI_keiIdx)) * 100, 1, Com07_RoundKbn.UpDown, False))
            End If
            drGokei.Item("KAISYU_RITU") = kaisyu_ritu

            ' Added last, below the imported rows; in the final table the company total follows
            ' the group total.
            PI_dtNow.Rows.Add(drGokei)

            rtn = 0
        Catch ex As Exception
            Dim stack As New StackTrace()
            Dim stFrm As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
            & stFrm.GetMethod().ReflectedType.ToString & vbNewLine _
            & stFrm.GetMethod().Name
        End Try

        Return rtn
    End Function
#End Region


End Module
