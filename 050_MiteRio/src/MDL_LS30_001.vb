' Builds an accounts-payable balance list in three stages through two work tables shared by all
' terminals. FncMakeWkTbl_1 turns the filter settings in m_Joken into a WHERE fragment and clears
' this terminal's WLS30_KAIKAKE_1 rows. It then inserts one opening-balance row per supplier and
' one row per amount category for each supplier with matching transactions, and fills the total
' and balance columns. FncMakeWkTbl_2 collapses those rows into one WLS30_KAIKAKE_2 row per
' supplier, attaches a grouping key chosen by the report type, and deletes rows according to the
' exclusion options. GetData reads WLS30_KAIKAKE_2 back with group and company subtotal rows in a
' report-dependent order; every statement is scoped by gstrTanmatu and gstrKaiCd, so the three
' public calls must run in that order for the same terminal and company, after m_Joken is set.
Imports FKCom.FKClass

Module MDL_LS30_001

    '共通
    Public m_JokenSql As New System.Text.StringBuilder

    ' 条件
    Structure Joken
        ''' <summary>
        ''' Report type; it decides the grouping key in FncMakeWk2_FromWk1, whether GetData adds
        ''' group subtotal rows, and the last sort column.
        ''' </summary>
        Public Tyohyo As TyohyoSyu
        ''' <summary>
        ''' Period bounds, quoted and compared with TUR.DEN_YMD; KikanFr is also the upper cut-off
        ''' for the two carried-forward categories.
        ''' </summary>
        Public KikanFr As String
        Public KikanTo As String
        ''' <summary>
        ''' Optional supplier code range; an empty string leaves that side of the range open.
        ''' </summary>
        Public SihskCdFr As String
        Public SihskCdTo As String
        ''' <summary>
        ''' Empty string means no filter; SubMakeJokenSql maps this to SK.EIG_TNT_CD and SirJigyouCd
        ''' to SK.JIGYOU_CD.
        ''' </summary>
        Public SirTanCd As String
        Public SirJigyouCd As String
        Public SirskKbn1 As String
        Public SirskKbn2 As String
        Public SirskKbn3 As String
        Public SirskKbn4 As String
        Public SirskKbn5 As String
        ''' <summary>
        ''' Compared only with genmZeiSansyutu.Gyou, which selects KAIK_ZEI; any other value selects
        ''' KAIK_IKKATUZEI for the tax amounts.
        ''' </summary>
        Public ZeiSyutuHou As genmZeiSansyutu
        ''' <summary>
        ''' Exclusion switches, applied as deletes in FncMakeWkTbl_2 in the order Hassei0,
        ''' StartZan0, EndZan0, All0.
        ''' </summary>
        Public Jogai_Hassei0 As Boolean
        Public Jogai_StartZan0 As Boolean
        Public Jogai_EndZan0 As Boolean
        Public Jogai_All0 As Boolean
        ''' <summary>
        ''' Ari adds no condition, Nasi drops suppliers whose SIRSK_SYUBETU is 1, and Nomi keeps
        ''' only those.
        ''' </summary>
        Public Jisya As JisyaSyuturyoku
        ''' <summary>
        ''' False makes GetData fold the purchase components into SIR_NUKI and the cash-like payment
        ''' components into SHA_GENYOKIN; True returns every column separately.
        ''' </summary>
        Public DenkuSyosai As Boolean
        Public Taisyo As Taisyo

        ''' <summary>
        ''' Resets every condition to its default. The office code is prefilled from gstrInpJigyou
        ''' only when gunyKNSK_INIT_JIGYOU equals LoginJigyou, and the tax method is copied from
        ''' gunyZEI_SANSYUTU.
        ''' </summary>
        Sub Initialize()
            Tyohyo = TyohyoSyu.Cd
            KikanFr = ""
            KikanTo = ""
            SihskCdFr = ""
            SihskCdTo = ""
            SirTanCd = ""
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                SirJigyouCd = gstrInpJigyou
            Else
                SirJigyouCd = ""
            End If
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            ZeiSyutuHou = gunyZEI_SANSYUTU
            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True
            Jisya = JisyaSyuturyoku.Ari
            DenkuSyosai = False
            Taisyo = Taisyo.Kai
        End Sub
    End Structure

    ''' <summary>
    ''' Cd and Kana list suppliers ungrouped. The Bnr1 variants group by SIRSK_BNR_CD and the Tanto
    ''' variants by EIG_TNT_CD. The Kana variants sort detail rows by SIRSK_KM instead of SIHSK_CD.
    ''' </summary>
    Public Enum TyohyoSyu
        Cd
        Bnr1
        Tanto
        Kana
        Bnr1Kana
        TantoKana
    End Enum

    Public Enum JisyaSyuturyoku
        Ari
        Nasi
        Nomi
    End Enum

    Public Enum Taisyo
        Mae
        Kai
        All
    End Enum

    ''' <summary>
    ''' One member per amount category inserted into WLS30_KAIKAKE_1. FncMakeWk1_SirSiharaiData
    ''' loops from 0 to ZanSiharai, so members must stay consecutive with ZanSiharai last. Each
    ''' member needs its own case in that method's column-name and DATA_TYPE blocks, or the INSERT
    ''' loses its amount column; without a WHERE case, every joined row in the period would be
    ''' summed.
    ''' </summary>
    Public Enum KinKbn
        Siire
        Henpin
        Nebiki
        Keihi
        Sirzei
        SirTotal
        ShaGenkin
        ShaKogitte
        ShaFurikomi
        ShaTesuuryou
        ShaTegata
        ShaNebiki
        ShaSousai
        ZanKaikake
        ZanSiharai
    End Enum

    ''' <summary>
    ''' Reads this terminal's and company's finished WLS30_KAIKAKE_2 rows into PO_ds. It returns 0
    ''' on success, and -255 with PO_ErrMsg set on failure. The detail, group-subtotal and
    ''' company-total queries are unioned inside a derived table so that one ORDER BY covers all of
    ''' them.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "GetData"

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.Append("SELECT * FROM (")
            strSQL.Append(SubMakeSql_GetSirsk())

            strSQL.Append("UNION ")
            ' Group subtotals are added only for the grouped report types. For Cd and Kana every
            ' detail row carries the same blank grouping key from FncMakeWk2_FromWk1, so a group
            ' total would just repeat the company total.
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And m_Joken.Tyohyo <> TyohyoSyu.Kana Then
                strSQL.Append(SubMakeSql_GetGroupKei())
                strSQL.Append("UNION ")
            End If
            strSQL.Append(SubMakeSql_GetKaisyaKei())
            strSQL.Append(") AS A ")

            ' ソート
            strSQL.Append(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, ")
            ' SORT_KEY1 puts the company total (10) after all other rows (0). Within a group,
            ' SORT_KEY2 puts detail rows (0) before that group's subtotal (1). For a Tanto report
            ' the order is: T1 details (0,'T1',0), T1 subtotal (0,'T1',1), then the T2 rows, then
            ' the company total (10,'',10). The last key orders details by kana reading or by
            ' supplier code.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Kana, TyohyoSyu.Bnr1Kana, TyohyoSyu.TantoKana
                    strSQL.Append(" SIRSK_KM ")
                Case Else
                    strSQL.Append(" SIHSK_CD ")
            End Select

            ' データ抽出
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "買掛残高一覧データの読み込みに失敗しました"
                Return -255
            End If

            Return 0

        Catch ex As Exception
            ' A StackTrace created inside the handler has this method as frame 0, so the message
            ' carries this module's type and method name after the exception text. Control then
            ' falls through to return -255.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function

    ''' <summary>
    ''' 仕入先ごとの集計用クエリ組み立て
    ''' </summary>
    Function SubMakeSql_GetSirsk() As String
        ' Detail branch of GetData's union, one row per work-table row with both sort keys 0. Its
        ' column list must change together with the two subtotal builders, which branch on
        ' DenkuSyosai the same way, because UNION needs equal column counts and takes its column
        ' names from this first branch.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "SubMakeSql_GetSirsk"

        strSQL.Length = 0
        strSQL.Append("SELECT ")
        strSQL.Append("0 AS SORT_KEY1, ")
        strSQL.Append("0 AS SORT_KEY2, ")
        strSQL.Append("WK.GROUP_CD, ")
        strSQL.Append("WK.GROUP_RM, ")
        strSQL.Append("WK.SIHSK_CD, ")
        strSQL.Append("WK.SIRSK_RM, ")
        strSQL.Append("WK.SIRSK_KM, ")
        strSQL.Append("WK.ZEN_ZAN, ")
        If m_Joken.DenkuSyosai = False Then
            ' Summary mode sums four purchase components into SIR_NUKI and four payment components
            ' into SHA_GENYOKIN, giving 17 columns in all; the detailed branch gives 23.
            strSQL.Append("(WK.SIR_SIIRE + WK.SIR_HENPIN + WK.SIR_NEBIKI + WK.SIR_KEIHI) AS SIR_NUKI, ")
            strSQL.Append("WK.SIR_ZEI, ")
            strSQL.Append("WK.SIR_GOKEI, ")
            strSQL.Append("(WK.SHA_GENKIN + WK.SHA_KOGITTE + WK.SHA_FURIKOMI + WK.SHA_TESUURYOU) AS SHA_GENYOKIN, ")
            strSQL.Append("WK.SHA_TEGATA, ")
            strSQL.Append("WK.SHA_NEBIKI, ")
            strSQL.Append("WK.SHA_SOUSAI, ")
            strSQL.Append("WK.SHA_GOKEI, ")
        Else
            strSQL.Append("WK.SIR_SIIRE, ")
            strSQL.Append("WK.SIR_HENPIN, ")
            strSQL.Append("WK.SIR_NEBIKI, ")
            strSQL.Append("WK.SIR_KEIHI, ")
            strSQL.Append("WK.SIR_ZEI, ")
            strSQL.Append("WK.SIR_GOKEI, ")
            strSQL.Append("WK.SHA_GENKIN, ")
            strSQL.Append("WK.SHA_KOGITTE, ")
            strSQL.Append("WK.SHA_FURIKOMI, ")
            strSQL.Append("WK.SHA_TESUURYOU, ")
            strSQL.Append("WK.SHA_TEGATA, ")
            strSQL.Append("WK.SHA_NEBIKI, ")
            strSQL.Append("WK.SHA_SOUSAI, ")
            strSQL.Append("WK.SHA_GOKEI, ")
        End If
        strSQL.Append("WK.KON_ZAN ")
        strSQL.Append("FROM WLS30_KAIKAKE_2 AS WK ")
        ' The inner join limits output to work rows whose SIHSK_CD matches a supplier of this
        ' company; no master column is selected.
        strSQL.Append(" INNER JOIN M42_SIRSK AS SK ON ")
        strSQL.Append(" SK.SIRSK_CD = WK.SIHSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSQL.Append("WHERE ")
        ' Same terminal and company scope under which FncMakeWkTbl_2 filled the table.
        strSQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' グループ別集計用クエリ組み立て
    ''' </summary>
    Function SubMakeSql_GetGroupKei() As String
        ' Produces one subtotal row per GROUP_CD and GROUP_RM, with SORT_KEY2 = 1 so it sorts
        ' after that group's detail rows. The supplier code and kana columns are blank, and the
        ' name column carries a label.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "SubMakeSql_GetGroupKei"

        strSQL.Length = 0
        strSQL.Append("SELECT ")
        strSQL.Append("0 AS SORT_KEY1, ")
        strSQL.Append("1 AS SORT_KEY2, ")
        strSQL.Append("WK.GROUP_CD, ")
        strSQL.Append("WK.GROUP_RM, ")
        strSQL.Append("'' AS SIHSK_CD, ")
        strSQL.Append("('＊" & ChrW(12288) & "' + WK.GROUP_RM + '計" & ChrW(12288) & "＊') AS SIRSK_RM, ")
        strSQL.Append("'' AS SIRSK_KM, ")
        strSQL.Append("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        If m_Joken.DenkuSyosai = False Then
            strSQL.Append("(SUM(WK.SIR_SIIRE) + SUM(WK.SIR_HENPIN) + SUM(WK.SIR_NEBIKI) + SUM(WK.SIR_KEIHI)) AS SIR_NUKI, ")
            ' Only SIR_NUKI and SHA_GENYOKIN are aliased here; the other SUM columns take their
            ' names from the detail branch of the union.
            strSQL.Append("SUM(WK.SIR_ZEI), ")
            strSQL.Append("SUM(WK.SIR_GOKEI), ")
            strSQL.Append("(SUM(WK.SHA_GENKIN) + SUM(WK.SHA_KOGITTE) + SUM(WK.SHA_FURIKOMI) + SUM(WK.SHA_TESUURYOU)) AS SHA_GENYOKIN, ")
            strSQL.Append("SUM(WK.SHA_TEGATA), ")
            strSQL.Append("SUM(WK.SHA_NEBIKI), ")
            strSQL.Append("SUM(WK.SHA_SOUSAI), ")
            strSQL.Append("SUM(WK.SHA_GOKEI), ")
        Else
            strSQL.Append("SUM(WK.SIR_SIIRE), ")
            strSQL.Append("SUM(WK.SIR_HENPIN), ")
            strSQL.Append("SUM(WK.SIR_NEBIKI), ")
            strSQL.Append("SUM(WK.SIR_KEIHI), ")
            strSQL.Append("SUM(WK.SIR_ZEI), ")
            strSQL.Append("SUM(WK.SIR_GOKEI), ")
            strSQL.Append("SUM(WK.SHA_GENKIN), ")
            strSQL.Append("SUM(WK.SHA_KOGITTE), ")
            strSQL.Append("SUM(WK.SHA_FURIKOMI), ")
            strSQL.Append("SUM(WK.SHA_TESUURYOU), ")
            strSQL.Append("SUM(WK.SHA_TEGATA), ")
            strSQL.Append("SUM(WK.SHA_NEBIKI), ")
            strSQL.Append("SUM(WK.SHA_SOUSAI), ")
            strSQL.Append("SUM(WK.SHA_GOKEI), ")
        End If
        strSQL.Append("SUM(WK.KON_ZAN) ")
        strSQL.Append("FROM WLS30_KAIKAKE_2 AS WK ")
        strSQL.Append("WHERE ")
        strSQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Grouping on both code and name means that one code stored with two different names would
        ' give two subtotal rows.
        strSQL.Append("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 会社合計用クエリ組み立て
    ''' </summary>
    Function SubMakeSql_GetKaisyaKei() As String
        ' Produces the single company-total row over all of this terminal's work rows; with no
        ' GROUP BY there is exactly one row, and its SUMs are NULL when the work table has no
        ' rows. SORT_KEY1 = 10 places it after every detail and group row.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "SubMakeSql_GetKaisyaKei"

        strSQL.Length = 0
        strSQL.Append("SELECT ")
        strSQL.Append("10 AS SORT_KEY1, ")
        strSQL.Append("10 AS SORT_KEY2, ")
        strSQL.Append("'' AS GROUP_CD, ")
        strSQL.Append("'' AS GROUP_RM, ")
        strSQL.Append("'" & ChrW(12288) & "' AS SIHSK_CD, ")
        ' The company short name gstrKaiRyk is framed by the same full-width asterisks and
        ' ideographic spaces as the group labels.
        strSQL.Append("('＊" & ChrW(12288) & gstrKaiRyk & "計" & ChrW(12288) & "＊') AS SIRSK_RM, ")
        strSQL.Append("'' AS SIRSK_KM, ")
        strSQL.Append("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        If m_Joken.DenkuSyosai = False Then
            strSQL.Append("(SUM(WK.SIR_SIIRE) + SUM(WK.SIR_HENPIN) + SUM(WK.SIR_NEBIKI) + SUM(WK.SIR_KEIHI)) AS SIR_NUKI, ")
            strSQL.Append("SUM(WK.SIR_ZEI), ")
            strSQL.Append("SUM(WK.SIR_GOKEI), ")
            strSQL.Append("(SUM(WK.SHA_GENKIN) + SUM(WK.SHA_KOGITTE) + SUM(WK.SHA_FURIKOMI) + SUM(WK.SHA_TESUURYOU)) AS SHA_GENYOKIN, ")
            strSQL.Append("SUM(WK.SHA_TEGATA), ")
            strSQL.Append("SUM(WK.SHA_NEBIKI), ")
            strSQL.Append("SUM(WK.SHA_SOUSAI), ")
            strSQL.Append("SUM(WK.SHA_GOKEI), ")
        Else
            strSQL.Append("SUM(WK.SIR_SIIRE), ")
            strSQL.Append("SUM(WK.SIR_HENPIN), ")
            strSQL.Append("SUM(WK.SIR_NEBIKI), ")
            strSQL.Append("SUM(WK.SIR_KEIHI), ")
            strSQL.Append("SUM(WK.SIR_ZEI), ")
            strSQL.Append("SUM(WK.SIR_GOKEI), ")
            strSQL.Append("SUM(WK.SHA_GENKIN), ")
            strSQL.Append("SUM(WK.SHA_KOGITTE), ")
            strSQL.Append("SUM(WK.SHA_FURIKOMI), ")
            strSQL.Append("SUM(WK.SHA_TESUURYOU), ")
            strSQL.Append("SUM(WK.SHA_TEGATA), ")
            strSQL.Append("SUM(WK.SHA_NEBIKI), ")
            strSQL.Append("SUM(WK.SHA_SOUSAI), ")
            strSQL.Append("SUM(WK.SHA_GOKEI), ")
        End If
        strSQL.Append("SUM(WK.KON_ZAN) ")
        strSQL.Append("FROM WLS30_KAIKAKE_2 AS WK ")
        strSQL.Append("WHERE ")
        strSQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' ワークテーブルにデータを作成
    ''' </summary>
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer
        ' First stage: build the shared condition, clear this terminal's WLS30_KAIKAKE_1 rows,
        ' insert balances, insert category sums, then compute totals. The totals update reads the
        ' columns both inserts fill, so this order must hold. After each step it advances the
        ' progress display, calls DoEvents so a cancel click can be processed, and returns -255 if
        ' cancel was pressed. Rows already written stay until the next run's delete.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "FncMakeWkTbl_1"

        Try
            PO_ErrMsg = ""

            'バーグラフを0に
            m_frmSyori.SetBarValue(3, 0, 0)

            '条件作成
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then
                Return -255
            End If

            'ワークテーブルクリア
            strSQL.Length = 0
            ' Only this terminal's and company's rows are removed; other terminals' rows in the
            ' shared work table are left untouched.
            strSQL.Append("DELETE FROM WLS30_KAIKAKE_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            ' The deletes fail only on a negative RunSql result, while the inserts and the update
            ' treat any nonzero result as failure.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Return -255
            End If

            '残高マスタからデータ取得
            If FncMakeWk1_ZanData(PO_ErrMsg) < 0 Then
                Return -255
            End If
            '進捗状況UP
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            '仕入支払データ集計
            If FncMakeWk1_SirSiharaiData(PO_ErrMsg) < 0 Then
                Return -255
            End If
            '進捗状況UP
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            '合計と残高を計算
            If FncMakeWk1_TotalZan(PO_ErrMsg) < 0 Then
                Return -255
            End If
            '進捗状況UP
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            Return 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function

    ''' <summary>
    ''' 条件作成
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds m_JokenSql from m_Joken, adding one condition for each non-empty field. With
        ' every field empty the fragment is empty, and the caller's final condition forms the
        ' whole WHERE. Example: SihskCdFr = '100' with Jisya = Nasi gives " ZAN.SIHSK_CD >= '100'
        ' AND SK.SIRSK_SYUBETU <> 1 AND". It always returns 0.
        Dim strJouken As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "SubMakeJokenSql"
        Dim LR_ds As New DataSet

        ' Cleared first because the builder is module-level and would otherwise keep the previous
        ' run's conditions.
        m_JokenSql.Length = 0

        With m_Joken
            ''仕入先
            If .SihskCdFr <> "" Then
                ' Single quotes in the input are doubled so that the value stays inside its SQL
                ' literal.
                m_JokenSql.Append(" ZAN.SIHSK_CD >= '" & .SihskCdFr.Replace("'", "''") & "' AND")
            End If
            If .SihskCdTo <> "" Then
                m_JokenSql.Append(" ZAN.SIHSK_CD <= '" & .SihskCdTo.Replace("'", "''") & "' AND")
            End If
            '仕入先マスタから設定
            If .SirJigyouCd <> "" Then
                m_JokenSql.Append(" SK.JIGYOU_CD = '" & .SirJigyouCd.Replace("'", "''") & "' AND")
            End If
            If .SirTanCd <> "" Then
                m_JokenSql.Append(" SK.EIG_TNT_CD = '" & .SirTanCd.Replace("'", "''") & "' AND")
            End If
            If .SirskKbn1 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If
            If .SirskKbn2 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If
            If .SirskKbn3 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If
            If .SirskKbn4 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If
            If .SirskKbn5 <> "" Then
                m_JokenSql.Append(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If
            ' Ari matches neither branch and adds nothing.
            If .Jisya = JisyaSyuturyoku.Nasi Then
                m_JokenSql.Append(" SK.SIRSK_SYUBETU <> " & 1 & " AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                m_JokenSql.Append(" SK.SIRSK_SYUBETU = " & 1 & " AND")
            End If
        End With

        Return 0
    End Function

    ''' <summary>
    ''' 繰り越し残高情報の作成
    ''' </summary>
    Private Function FncMakeWk1_ZanData(ByRef PO_ErrMsg As String) As Integer
        ' Inserts one 'ZAN' row per matching supplier, with the stored balance ST_KAZN_KIN as
        ' KAISI_ZAN. The join requires a M64_SIHSK_ZAN row for this company, so suppliers without
        ' one get no balance row. The m_JokenSql fragment sits between WHERE and the company
        ' condition, which closes its chain of ANDs.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "FncMakeWk1_ZanData"

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WLS30_KAIKAKE_1 (")
            strSQL.AppendLine(" TANID, ")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_TYPE, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" SIHSK_CD, ")
            strSQL.AppendLine(" KAISI_ZAN, ")
            strSQL.AppendLine(" INPMAN ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")
            strSQL.AppendLine(" 'ZAN', ")
            strSQL.AppendLine(" SK.SIRSK_CD, ")
            ' SIRSK_CD comes from the master and SIHSK_CD from the balance table; the join
            ' condition makes them equal.
            strSQL.AppendLine(" ZAN.SIHSK_CD, ")
            strSQL.AppendLine(" ZAN.ST_KAZN_KIN, ")
            strSQL.AppendLine(" '" & gstrInpMan & "' ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" M42_SIRSK AS SK ")
            strSQL.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZAN ON ")
            strSQL.AppendLine(" ZAN.SIHSK_CD = SK.SIRSK_CD AND ")
            strSQL.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(m_JokenSql.ToString)
            strSQL.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "買掛1次ワークの更新に失敗しました。(残高データ)"
                Return -255
            End If

            Return 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function

    ''' <summary>
    ''' 仕入/支払データの集計
    ''' </summary>
    Private Function FncMakeWk1_SirSiharaiData(ByRef PO_ErrMsg As String) As Integer
        ' Runs one INSERT ... SELECT per KinKbn member. Each writes a single amount column plus a
        ' DATA_TYPE tag naming that column, one row per SIHSK_CD with matching posted
        ' transactions. The four Select Case blocks pick, in order, the target column, the tag,
        ' the amount expression and the transaction filter. The first failing pass stops the loop
        ' with -255, and rows from earlier passes remain.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "FncMakeWk1_SirSiharaiData"

        Try
            PO_ErrMsg = ""

            '集計元データ 取得
            For LnCnt_Syuke As Integer = 0 To KinKbn.ZanSiharai

                ' The same builder is reused on every pass, so its length is reset before each
                ' statement.
                strSQL.Length = 0
                strSQL.AppendLine("INSERT INTO WLS30_KAIKAKE_1 (")
                strSQL.AppendLine(" TANID, ")
                strSQL.AppendLine(" KAISYA_CD, ")
                strSQL.AppendLine(" DATA_TYPE, ")
                strSQL.AppendLine(" SIHSK_CD, ")
                Select Case LnCnt_Syuke
                    Case KinKbn.Siire '仕入
                        strSQL.AppendLine(" SIR_SIIRE, ")
                    Case KinKbn.Henpin '返品
                        strSQL.AppendLine(" SIR_HENPIN, ")
                    Case KinKbn.Nebiki '値引
                        strSQL.AppendLine(" SIR_NEBIKI, ")
                    Case KinKbn.Keihi '経費
                        strSQL.AppendLine(" SIR_KEIHI, ")
                    Case KinKbn.Sirzei '仕入消費税
                        strSQL.AppendLine(" SIR_ZEI, ")
                    Case KinKbn.SirTotal '仕入計 汎用項目を使用
                        strSQL.AppendLine(" GEN_SIR_TOTAL, ")
                    Case KinKbn.ShaGenkin '現金
                        strSQL.AppendLine(" SHA_GENKIN, ")
                    Case KinKbn.ShaKogitte '小切手
                        strSQL.AppendLine(" SHA_KOGITTE, ")
                    Case KinKbn.ShaFurikomi '振込
                        strSQL.AppendLine(" SHA_FURIKOMI, ")
                    Case KinKbn.ShaTesuuryou '手数料
                        strSQL.AppendLine(" SHA_TESUURYOU, ")
                    Case KinKbn.ShaTegata '手形
                        strSQL.AppendLine(" SHA_TEGATA, ")
                    Case KinKbn.ShaNebiki '値引
                        strSQL.AppendLine(" SHA_NEBIKI, ")
                    Case KinKbn.ShaSousai '相殺
                        strSQL.AppendLine(" SHA_SOUSAI, ")
                    Case KinKbn.ZanKaikake '前残
                        strSQL.AppendLine(" ZENZAN_SIR, ")
                    Case KinKbn.ZanSiharai '前残
                        strSQL.AppendLine(" ZENZAN_SHA, ")
                End Select
                strSQL.AppendLine(" INPMAN ")
                strSQL.AppendLine(")  ")
                strSQL.AppendLine(" SELECT ")
                strSQL.AppendLine(" '" & gstrTanmatu & "', ")
                strSQL.AppendLine(" '" & gstrKaiCd & "', ")
                Select Case LnCnt_Syuke
                    Case KinKbn.Siire '仕入
                        strSQL.AppendLine(" 'SIR_SIIRE', ")
                    Case KinKbn.Henpin '返品
                        strSQL.AppendLine(" 'SIR_HENPIN', ")
                    Case KinKbn.Nebiki '値引
                        strSQL.AppendLine(" 'SIR_NEBIKI', ")
                    Case KinKbn.Keihi '経費
                        strSQL.AppendLine(" 'SIR_KEIHI', ")
                    Case KinKbn.Sirzei '仕入消費税
                        strSQL.AppendLine(" 'SIR_ZEI', ")
                    Case KinKbn.SirTotal '仕入計 汎用項目を使用
                        strSQL.AppendLine(" 'GEN_SIR_TOTAL', ")
                    Case KinKbn.ShaGenkin '現金
                        strSQL.AppendLine(" 'SHA_GENKIN', ")
                    Case KinKbn.ShaKogitte '小切手
                        strSQL.AppendLine(" 'SHA_KOGITTE', ")
                    Case KinKbn.ShaFurikomi '振込
                        strSQL.AppendLine(" 'SHA_FURIKOMI', ")
                    Case KinKbn.ShaTesuuryou '手数料
                        strSQL.AppendLine(" 'SHA_TESUURYOU', ")
                    Case KinKbn.ShaTegata '手形
                        strSQL.AppendLine(" 'SHA_TEGATA', ")
                    Case KinKbn.ShaNebiki '値引
                        strSQL.AppendLine(" 'SHA_NEBIKI', ")
                    Case KinKbn.ShaSousai '相殺
                        strSQL.AppendLine(" 'SHA_SOUSAI', ")
                    Case KinKbn.ZanKaikake '前残
                        strSQL.AppendLine(" 'ZENZAN_SIR', ")
                    Case KinKbn.ZanSiharai '前残
                        strSQL.AppendLine(" 'ZENZAN_SHA', ")
                End Select
                strSQL.AppendLine(" TUR.SIHSK_CD, ")
                Select Case LnCnt_Syuke
                    Case KinKbn.Siire, KinKbn.Henpin, KinKbn.Nebiki, KinKbn.Keihi
                        ' The four purchase components take the tax-exclusive sum; ISNULL turns a
                        ' sum over only NULL values into 0.
                        strSQL.Append(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) AS ZEIOFF,")
                    Case KinKbn.Sirzei '仕入消費税
                        ' Gyou sums the KAIK_ZEI column; any other method sums KAIK_IKKATUZEI.
                        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                            strSQL.AppendLine(" ISNULL(SUM(TUR.KAIK_ZEI), 0) AS ZEI,")
                        Else
                            strSQL.AppendLine(" ISNULL(SUM(TUR.KAIK_IKKATUZEI), 0) AS IKKATUZEI,")
                        End If
                    Case KinKbn.ZanKaikake
                        ' Carried-forward purchases add the chosen method's tax to the
                        ' tax-exclusive sum. Every remaining category, including carried-forward
                        ' payments, always uses KAIK_ZEI.
                        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                            strSQL.AppendLine(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) + ISNULL(SUM(TUR.KAIK_ZEI), 0) AS KIN,")
                        Else
                            strSQL.AppendLine(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) + ISNULL(SUM(TUR.KAIK_IKKATUZEI), 0) AS KIN,")
                        End If
                    Case Else
                        strSQL.AppendLine(" ISNULL(SUM(TUR.KAIK_ZEIOFF), 0) + ISNULL(SUM(TUR.KAIK_ZEI), 0) AS KIN,")
                End Select
                strSQL.AppendLine(" '" & gstrInpMan & "' ")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" M42_SIRSK AS SK ")
                strSQL.AppendLine(" INNER JOIN M64_SIHSK_ZAN AS ZAN ON ")
                strSQL.AppendLine(" ZAN.SIHSK_CD = SK.SIRSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Only rows whose KEIJO_FL equals genmKeijoFl.Zumi are summed. Because
                ' M64_SIHSK_ZAN is joined, suppliers without a balance row contribute to no
                ' category.
                strSQL.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
                strSQL.AppendLine(" TUR.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")
                strSQL.AppendLine(" TUR.SIHSK_CD = SK.SIRSK_CD AND TUR.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' C06_DENKU supplies KAIK_FUGO and GENKAKE_FL for the categories that filter on
                ' slip attributes rather than on DENKU_CD.
                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine("WHERE")
                Select Case LnCnt_Syuke
                    Case KinKbn.Siire '仕入
                        ' RTRIM lets a DENKU_CD padded with trailing spaces still match the
                        ' literal code.
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSQL.AppendLine("'110') AND ")
                    Case KinKbn.Henpin '返品
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSQL.AppendLine("'111') AND ")
                    Case KinKbn.Nebiki '値引
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSQL.AppendLine("'112') AND ")
                    Case KinKbn.Keihi '経費
                        ' 経費は用いないが、データが存在する可能性を吸収する為
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSQL.AppendLine("'113') AND ")
                    Case KinKbn.Sirzei '仕入消費税
                        ' Tax and the purchase total take every DENKU_CD whose C06_DENKU row has
                        ' KAIK_FUGO 1 and a GENKAKE_FL other than genmGenKakeFl.Genkin.
                        strSQL.AppendLine(" DN.GENKAKE_FL <> " & FKDef.genmGenKakeFl.Genkin & " AND ")
                        strSQL.AppendLine(" DN.KAIK_FUGO = " & 1 & " AND ")
                    Case KinKbn.SirTotal     '仕入計
                        strSQL.AppendLine(" DN.KAIK_FUGO = " & 1 & "  AND ")
                        strSQL.AppendLine(" DN.GENKAKE_FL <> " & FKDef.genmGenKakeFl.Genkin & " AND ")
                    Case KinKbn.ShaGenkin '現金
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('312') AND ")
                    Case KinKbn.ShaKogitte '小切手
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('313') AND ")
                    Case KinKbn.ShaFurikomi '振込
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('310') AND ")
                    Case KinKbn.ShaTesuuryou '手数料
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('311') AND ")
                    Case KinKbn.ShaTegata '手形
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('314') AND ")
                    Case KinKbn.ShaNebiki '値引
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('317') AND ")
                    Case KinKbn.ShaSousai '相殺
                        ' Offsets take every KAIK_FUGO -1 row except the six codes used by the
                        ' payment cases above, so a row with one of those codes is never also
                        ' counted here. This list must track those cases.
                        strSQL.AppendLine(" DN.KAIK_FUGO = " & -1 & " AND")
                        strSQL.AppendLine(" RTRIM(TUR.DENKU_CD) NOT IN (")
                        strSQL.AppendLine("'312', ")
                        strSQL.AppendLine("'313', ")
                        strSQL.AppendLine("'310', ")
                        strSQL.AppendLine("'311', ")
                        strSQL.AppendLine("'314', ")
                        strSQL.AppendLine("'317'")
                        strSQL.AppendLine(") AND ")
                    Case KinKbn.ZanKaikake '前残
                        ' Carried-forward purchases use the same slip filter as the purchase
                        ' total; carried-forward payments below take every KAIK_FUGO -1 row.
                        strSQL.AppendLine(" DN.KAIK_FUGO = " & 1 & " AND")
                        strSQL.AppendLine(" DN.GENKAKE_FL <> " & FKDef.genmGenKakeFl.Genkin & " AND ")
                    Case KinKbn.ZanSiharai '前残
                        strSQL.AppendLine(" DN.KAIK_FUGO = " & -1 & " AND ")
                End Select
                ' The two carried-forward categories take slips dated after ST_KAZN_YMD and
                ' strictly before KikanFr, bridging the stored balance to the period start. Every
                ' other category takes KikanFr through KikanTo inclusive, so a slip dated on
                ' KikanFr lands in the period columns and never in ZENZAN_SIR or ZENZAN_SHA.
                If LnCnt_Syuke = KinKbn.ZanKaikake Or LnCnt_Syuke = KinKbn.ZanSiharai Then
                    strSQL.AppendLine(" TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND")
                    strSQL.AppendLine(" TUR.DEN_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND")
                Else
                    strSQL.AppendLine(" (TUR.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
                End If
                ' The fragment's trailing AND is closed by the company condition on the next line.
                strSQL.AppendLine(m_JokenSql.ToString)
                strSQL.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Grouping gives at most one row per supplier per category; a supplier with no
                ' matching slips gets no row for that category.
                strSQL.AppendLine("GROUP BY TUR.SIHSK_CD ")

                If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(仕入支払データ)"
                    Return -255
                End If

            Next

            Return 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function
    ''' <summary>
    ''' 合計と残高の計算
    ''' </summary>
    Private Function FncMakeWk1_TotalZan(ByRef PO_ErrMsg As String) As Integer
        ' Fills the total and balance columns on every WLS30_KAIKAKE_1 row of this terminal and
        ' company. Each inserted row has only one amount set, but the formulas are purely
        ' additive, so summing the per-row results in FncMakeWk2_FromWk1 equals the totals of the
        ' summed amounts. The arithmetic expects the columns an insert did not write to hold
        ' numbers; a NULL operand makes that row's result NULL.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "FncMakeWk1_TotalZan"

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.Append("UPDATE WLS30_KAIKAKE_1 SET ")
            strSQL.Append(" SIR_GOKEI = SIR_SIIRE + SIR_HENPIN + SIR_NEBIKI + SIR_KEIHI + SIR_ZEI, ")
            strSQL.Append(" SHA_GOKEI = SHA_GENKIN + SHA_KOGITTE + SHA_FURIKOMI + SHA_TESUURYOU + SHA_TEGATA + SHA_NEBIKI + SHA_SOUSAI, ")
            ' Every right-hand side in one UPDATE sees the row's old values, so KONZAN must repeat
            ' the component sums instead of reading the new ZENZAN, SIR_GOKEI and SHA_GOKEI.
            ' Payments are added, not subtracted. Example: KAISI_ZAN 1000, ZENZAN_SIR 200 and
            ' ZENZAN_SHA -300 give ZENZAN 900. With purchases summing to 500 and payments to -400,
            ' KONZAN = 900 + 500 - 400 = 1000.
            strSQL.Append(" ZENZAN = KAISI_ZAN + ZENZAN_SIR + ZENZAN_SHA, ")
            strSQL.Append(" KONZAN = (KAISI_ZAN + ZENZAN_SIR + ZENZAN_SHA) + (SIR_SIIRE + SIR_HENPIN + SIR_NEBIKI + SIR_KEIHI + SIR_ZEI) + (SHA_GENKIN + SHA_KOGITTE + SHA_FURIKOMI + SHA_TESUURYOU + SHA_TEGATA + SHA_NEBIKI + SHA_SOUSAI) ")
            strSQL.Append("WHERE")
            strSQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "買掛1次ワークの更新に失敗しました。(合計、残高)"
                Return -255
            End If

            Return 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function

    ''' <summary>
    ''' 買掛2次ワークの作成
    ''' </summary>
    Public Function FncMakeWkTbl_2(ByRef PO_ErrMsg As String) As Integer

        ' Second stage: clear this terminal's WLS30_KAIKAKE_2 rows, refill them with one row per
        ' supplier from WLS30_KAIKAKE_1, then apply the deletions in a fixed order. Progress is
        ' advanced and cancel checked after every step. Three deletes always run and four depend
        ' on the m_Joken switches, yet progress advances seven times whatever the switches say.
        Const FUNCTION_NAME As String = "FncMakeWkTbl_2"
        Dim strSQL As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            'バーグラフを0に
            m_frmSyori.SetBarValue(7, 0, 0)

            'ワークテーブルクリア
            strSQL.Length = 0
            strSQL.Append("DELETE FROM WLS30_KAIKAKE_2 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Return -255
            End If

            '１次ワークからデータ作成
            If FncMakeWk2_FromWk1(PO_ErrMsg) < 0 Then
                Return -255
            End If

            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            '子発生のない上位を除外（全完データのみ）
            strSQL.Length = 0
            ' Removes all-zero rows (no activity, ZEN_ZAN 0, KON_ZAN 0), but only for suppliers
            ' whose master SIHSK_CD differs from their own SIRSK_CD. It runs regardless of the
            ' exclusion switches.
            strSQL.AppendLine("DELETE WL2 FROM WLS30_KAIKAKE_2 AS WL2 ")
            strSQL.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("SK.SIRSK_CD=WL2.SIHSK_CD AND SK.KAISYA_CD= '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("(SIR_SIIRE = 0 AND SIR_HENPIN = 0 AND SIR_NEBIKI = 0 AND ")
            strSQL.AppendLine(" SIR_KEIHI = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
            strSQL.AppendLine(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TESUURYOU = 0 AND SHA_TEGATA = 0 AND ")
            strSQL.AppendLine(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")
            strSQL.AppendLine("(ZEN_ZAN = 0) AND ")
            strSQL.AppendLine("(KON_ZAN = 0) AND ")
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" WL2.SIHSK_CD <> SK.SIHSK_CD AND ")
            strSQL.AppendLine(" WL2.KAISYA_CD ='" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(子の同時に全て０除外ﾚｺｰﾄﾞ削除)"
                Return -255
            End If

            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            '発生なしの除外
            If m_Joken.Jogai_Hassei0 = True Then

                ' Drops rows with no purchase or payment figure in the period, whatever their
                ' balances.
                strSQL.Length = 0
                strSQL.Append("DELETE FROM WLS30_KAIKAKE_2 WHERE ")
                strSQL.Append("(SIR_SIIRE = 0 AND SIR_HENPIN = 0 AND SIR_NEBIKI = 0 AND ")
                strSQL.Append(" SIR_KEIHI = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
                strSQL.Append(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TESUURYOU = 0 AND SHA_TEGATA = 0 AND ")
                strSQL.Append(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")
                strSQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                strSQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(発生0除外ﾚｺｰﾄﾞ削除)"
                    Return -255
                End If

            End If

            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If
            '開始残高が０の除外
            If m_Joken.Jogai_StartZan0 = True Then
                ' Drops rows whose opening balance ZEN_ZAN is 0, even when the period had
                ' activity.
                strSQL.Length = 0
                strSQL.Append("DELETE FROM WLS30_KAIKAKE_2 WHERE ")
                strSQL.Append("(ZEN_ZAN = 0) AND ")
                strSQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                strSQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(開始残高0除外ﾚｺｰﾄﾞ削除)"
                    Return -255
                End If

            End If

            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If
            '終了残高が０の除外
            If m_Joken.Jogai_EndZan0 = True Then

                ' Drops rows whose closing balance KON_ZAN is 0.
                strSQL.Length = 0
                strSQL.Append("DELETE FROM WLS30_KAIKAKE_2 ")
                strSQL.Append("WHERE ")
                strSQL.Append("(KON_ZAN = 0) AND ")
                strSQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                strSQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(終了残高0除外ﾚｺｰﾄﾞ削除)"
                    Return -255
                End If

            End If

            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            '全て０の除外
            If m_Joken.Jogai_All0 = True Then

                ' Matches rows that are zero in activity and in both balances, a subset of the
                ' Hassei0 condition. Once the Hassei0 delete has run it finds nothing, so it
                ' changes output only when Jogai_Hassei0 is off.
                strSQL.Length = 0
                strSQL.Append("DELETE FROM WLS30_KAIKAKE_2 ")
                strSQL.Append("WHERE ")
                strSQL.Append("(SIR_SIIRE = 0 AND SIR_HENPIN = 0 AND SIR_NEBIKI = 0 AND ")
                strSQL.Append(" SIR_KEIHI = 0 AND SIR_ZEI = 0 AND SIR_GOKEI = 0 AND SHA_GENKIN = 0 AND ")
                strSQL.Append(" SHA_KOGITTE = 0 AND SHA_FURIKOMI = 0 AND SHA_TESUURYOU = 0 AND SHA_TEGATA = 0 AND ")
                strSQL.Append(" SHA_NEBIKI = 0 AND SHA_SOUSAI = 0 AND SHA_GOKEI = 0 ) AND ")
                strSQL.Append("(ZEN_ZAN = 0) AND ")
                strSQL.Append("(KON_ZAN = 0) AND ")
                strSQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
                strSQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                    PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(同時に全て０除外ﾚｺｰﾄﾞ削除)"
                    Return -255
                End If

            End If
            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If
            '非使用は強制除外
            strSQL.Length = 0
            ' Always runs. It removes suppliers whose master row has SIYO_KBN 0, but only when
            ' every amount and both balances are 0; such a supplier still appears if any figure is
            ' nonzero.
            strSQL.Append("DELETE FROM WLS30_KAIKAKE_2 ")
            strSQL.Append("WHERE ")
            strSQL.Append(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.Append(" KAISYA_CD ='" & gstrKaiCd & "' AND ")
            strSQL.Append(" SIRSK_CD IN ( ")
            strSQL.Append(" SELECT WK.SIRSK_CD FROM ")
            strSQL.Append(" WLS30_KAIKAKE_2 AS WK ")
            strSQL.Append(" INNER JOIN M42_SIRSK AS SK ON ")
            strSQL.Append(" SK.SIYO_KBN = 0 AND ")
            strSQL.Append(" SK.SIRSK_CD = WK.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.Append("WHERE ")
            strSQL.Append(" WK.ZEN_ZAN = 0 AND WK.SIR_SIIRE = 0 AND ")
            strSQL.Append(" WK.SIR_HENPIN = 0 AND WK.SIR_NEBIKI = 0 AND ")
            strSQL.Append(" WK.SIR_KEIHI = 0 AND WK.SIR_ZEI = 0 AND WK.SIR_GOKEI = 0 AND ")
            strSQL.Append(" WK.SHA_GENKIN = 0 AND WK.SHA_KOGITTE = 0 AND WK.SHA_FURIKOMI = 0 AND ")
            strSQL.Append(" WK.SHA_TESUURYOU = 0 AND WK.SHA_TEGATA = 0 AND WK.SHA_NEBIKI = 0 AND ")
            strSQL.Append(" WK.SHA_SOUSAI = 0 AND WK.SHA_GOKEI = 0 AND WK.KON_ZAN = 0 AND ")
            strSQL.Append(" WK.TANID = '" & gstrTanmatu & "' AND ")
            strSQL.Append(" WK.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.Append(")")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "買掛2次ワークの更新に失敗しました。(使用区分OFFﾚｺｰﾄﾞ削除)"
                Return -255
            End If

            '進捗状況UP
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Return -255
            End If

            Return 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function

    ''' <summary>
    ''' 1次ワークのデータを集計して2次ワークに転送
    ''' </summary>
    Private Function FncMakeWk2_FromWk1(ByRef PO_ErrMsg As String) As Integer
        ' Collapses this terminal's WLS30_KAIKAKE_1 rows into one WLS30_KAIKAKE_2 row per
        ' supplier, summing every column in a derived table grouped by SIHSK_CD, then joins the
        ' supplier master for names and the grouping key. SELECT order must match the INSERT
        ' column list exactly, including the two grouping columns chosen by report type. Suppliers
        ' absent from M42_SIRSK for this company are dropped by the inner join, and SYUK_FL is
        ' always written as 0.
        Dim strSQL As New System.Text.StringBuilder
        Const FUNCTION_NAME As String = "FncMakeWk2_FromWk1"

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WLS30_KAIKAKE_2")
            strSQL.AppendLine(" (")
            strSQL.AppendLine("TANID, ")
            strSQL.AppendLine("KAISYA_CD, ")
            strSQL.AppendLine("GROUP_CD, ")
            strSQL.AppendLine("GROUP_RM, ")
            strSQL.AppendLine("SYUK_FL, ")
            strSQL.AppendLine("SIHSK_CD, ")
            strSQL.AppendLine("SIRSK_CD, ")
            strSQL.AppendLine("SIRSK_RM, ")
            strSQL.AppendLine("SIRSK_KM, ")
            strSQL.AppendLine("ZEN_ZAN, ")
            strSQL.AppendLine("SIR_SIIRE, ")
            strSQL.AppendLine("SIR_HENPIN, ")
            strSQL.AppendLine("SIR_NEBIKI, ")
            strSQL.AppendLine("SIR_KEIHI, ")
            strSQL.AppendLine("SIR_ZEI, ")
            strSQL.AppendLine("SIR_GOKEI, ")
            strSQL.AppendLine("SHA_GENKIN, ")
            strSQL.AppendLine("SHA_KOGITTE, ")
            strSQL.AppendLine("SHA_FURIKOMI, ")
            strSQL.AppendLine("SHA_TESUURYOU, ")
            strSQL.AppendLine("SHA_TEGATA, ")
            strSQL.AppendLine("SHA_NEBIKI, ")
            strSQL.AppendLine("SHA_SOUSAI, ")
            strSQL.AppendLine("SHA_GOKEI, ")
            strSQL.AppendLine("KON_ZAN, ")
            strSQL.AppendLine("INPMAN")
            strSQL.AppendLine(")")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")

            ' Bnr1 reports group by SIRSK_BNR_CD with its name, and Tanto reports by EIG_TNT_CD
            ' with the staff name. IsNull turns a name missing from the LEFT JOIN into one space.
            ' Other report types get fixed blanks of 4 and 10 spaces, so all rows fall into a
            ' single group.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana
                    strSQL.AppendLine(" SK.SIRSK_BNR_CD, ")
                    strSQL.AppendLine(" IsNull(BNR1.SIRSK_BNR_NM, ' '), ")
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    strSQL.AppendLine(" SK.EIG_TNT_CD, ")
                    strSQL.AppendLine(" IsNull(TN.TAN_RM, ' '), ")
                Case Else
                    strSQL.AppendLine(" '" & Space(4) & "', ")
                    strSQL.AppendLine(" '" & Space(10) & "', ")
            End Select

            strSQL.AppendLine(" 0, ")
            strSQL.AppendLine(" WK.SIHSK_CD, ")
            strSQL.AppendLine(" SK.SIRSK_CD, ")
            strSQL.AppendLine(" SK.SIRSK_RM, ")
            strSQL.AppendLine(" SK.SIRSK_KM, ")
            strSQL.AppendLine(" WK.ZENZAN, ")
            strSQL.AppendLine(" WK.SIR_SIIRE, ")
            strSQL.AppendLine(" WK.SIR_HENPIN, ")
            strSQL.AppendLine(" WK.SIR_NEBIKI, ")
            strSQL.AppendLine(" WK.SIR_KEIHI, ")
            strSQL.AppendLine(" WK.SIR_ZEI, ")
            strSQL.AppendLine(" WK.SIR_GOKEI, ")
            strSQL.AppendLine(" WK.SHA_GENKIN, ")
            strSQL.AppendLine(" WK.SHA_KOGITTE, ")
            strSQL.AppendLine(" WK.SHA_FURIKOMI, ")
            strSQL.AppendLine(" WK.SHA_TESUURYOU, ")
            strSQL.AppendLine(" WK.SHA_TEGATA, ")
            strSQL.AppendLine(" WK.SHA_NEBIKI, ")
            strSQL.AppendLine(" WK.SHA_SOUSAI, ")
            strSQL.AppendLine(" WK.SHA_GOKEI, ")
            strSQL.AppendLine(" WK.KONZAN, ")
            strSQL.AppendLine(" '" & gstrInpMan & "' ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" M42_SIRSK AS SK ")
            ' These joins must match the Select Case above, because the SELECT refers to BNR1 or
            ' TN only for the same report types.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana
                    strSQL.AppendLine(" LEFT JOIN M41_SIRSK_BNR AS BNR1 ON ")
                    strSQL.AppendLine(" BNR1.SIRSK_BNR_CD = SK.SIRSK_BNR_CD AND BNR1.KAISYA_CD = '" & gstrKaiCd & "' ")
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
                    strSQL.AppendLine(" TN.TAN_CD = SK.EIG_TNT_CD AND ")
                    strSQL.AppendLine(" TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            End Select
            strSQL.AppendLine(" INNER JOIN (")
            ' Summing folds a supplier's ZAN row and all of its category rows into one. The first
            ' work table names the balances ZENZAN and KONZAN, which are written to ZEN_ZAN and
            ' KON_ZAN in the second.
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" SIHSK_CD, ")
            strSQL.AppendLine(" SUM(ZENZAN) AS ZENZAN, ")
            strSQL.AppendLine(" SUM(SIR_SIIRE) AS SIR_SIIRE, ")
            strSQL.AppendLine(" SUM(SIR_HENPIN) AS SIR_HENPIN, ")
            strSQL.AppendLine(" SUM(SIR_NEBIKI) AS SIR_NEBIKI, ")
            strSQL.AppendLine(" SUM(SIR_KEIHI) AS SIR_KEIHI, ")
            strSQL.AppendLine(" SUM(SIR_ZEI) AS SIR_ZEI, ")
            strSQL.AppendLine(" SUM(SIR_GOKEI) AS SIR_GOKEI, ")
            strSQL.AppendLine(" SUM(SHA_GENKIN) AS SHA_GENKIN, ")
            strSQL.AppendLine(" SUM(SHA_KOGITTE) AS SHA_KOGITTE, ")
            strSQL.AppendLine(" SUM(SHA_FURIKOMI) AS SHA_FURIKOMI, ")
            strSQL.AppendLine(" SUM(SHA_TESUURYOU) AS SHA_TESUURYOU, ")
            strSQL.AppendLine(" SUM(SHA_TEGATA) AS SHA_TEGATA, ")
            strSQL.AppendLine(" SUM(SHA_NEBIKI) AS SHA_NEBIKI, ")
            strSQL.AppendLine(" SUM(SHA_SOUSAI) AS SHA_SOUSAI, ")
            strSQL.AppendLine(" SUM(SHA_GOKEI) AS SHA_GOKEI, ")
            strSQL.AppendLine(" SUM(KONZAN) AS KONZAN ")
            strSQL.AppendLine(" FROM WLS30_KAIKAKE_1 ")
            strSQL.AppendLine(" WHERE  ")
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" GROUP BY SIHSK_CD ")
            strSQL.AppendLine(" ) AS WK ON ")
            strSQL.AppendLine(" WK.SIHSK_CD = SK.SIRSK_CD ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "買掛2次ワークの更新に失敗しました。"
                Return -255
            End If


            Return 0

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
        Return -255
    End Function

End Module
