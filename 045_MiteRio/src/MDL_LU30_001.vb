' Produces the rows of an accounts-receivable listing. For each billing code (SEQSK_CD) it gathers
' an opening balance, sales and receipt amounts and a closing balance, then adds group subtotal
' rows and a company total row. FncMakeWkTbl_1 first fills the work table WLU30_URIKAKE_1 from the
' balance, sales/receipt and master tables, using the filter text that SubMakeJokenSql leaves in
' m_JokenSql. FncMakeWkTbl_2 then sums that into WLU30_URIKAKE_2 and deletes rows according to the
' exclusion flags, and GetData reads WLU30_URIKAKE_2 into a DataSet and inserts the total rows.
' Each stage reads what the one before it wrote, so the three must run in that order under the
' same m_Joken settings, and every work-table statement is scoped to the current gstrTanmatu and
' gstrKaiCd values.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Module MDL_LU30_001

    ''' <summary>
    ''' Filter text shared by FncMakeWk1_ZanData and FncMakeWk1_UriNyknData. SubMakeJokenSql
    ''' rebuilds it from m_Joken, and each condition ends with AND so the caller can add one final
    ''' condition after it. It refers to the alias TK, so any query that appends it must join
    ''' M32_TOKSK as TK. Because it is module-level and only cleared in SubMakeJokenSql, skipping
    ''' that call reuses the filters of the previous run.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder 'WHERE文文字列（共用）
    ''' <summary>
    ''' Report layout kinds. Bnr and BnrKana group rows by TOKSK_BNR_CD, and Tanto and TantoKana by
    ''' EIG_TNT_CD. Cd and Kana put every row under one blank group code and get no group subtotal
    ''' rows in GetData. The three Kana kinds sort by TOKSK_KM before SEQSK_CD within a group.
    ''' </summary>
    Public Enum TyohyoSyu
        Cd
        Bnr
        Tanto
        Kana
        BnrKana
        TantoKana
    End Enum
    ''' <summary>
    ''' How SubMakeJokenSql filters on TOKSK_SYUBETU: Ari adds no condition, Nasi excludes the Jisya
    ''' kind of FKDef.genmTokskSyubetu, and Nomi keeps only that kind.
    ''' </summary>
    Public Enum JisyaSyuturyoku
        Ari
        Nasi
        Nomi
    End Enum
    ''' <summary>
    ''' Amount buckets that FncMakeWk1_UriNyknData walks as its loop index 0 to 15, running one
    ''' INSERT per member. The order matters, because that code uses the ranges Uriage To Keihi and
    ''' Uriage To UriTotal and the test i &lt;= UriTotal. Moving or inserting a member therefore
    ''' changes which joins, amount formula and date range each bucket gets, and adding a member
    ''' also needs the loop bound raised.
    ''' </summary>
    Public Enum KinKbn
        Uriage
        Henpin
        Nebiki
        Keihi
        Urizei
        UriTotal
        NyuGenkin
        NyuKogitte
        NyuFurikomi
        NyuTesuuryou
        NyuTegata
        NyuNebiki
        NyuSousai
        NyuKesikomi
        ZanUrikake
        ZanNyukin
    End Enum
    Public Enum Taisyo
        Mae
        Uri
        All
    End Enum
    ''' <summary>
    ''' Conditions for one run, read through m_Joken by the SQL builders and the total-row code. The
    ''' From/To and code fields filter only when non-empty, and KikanFr and KikanTo are pasted into
    ''' the SQL as quoted literals. SyukeiHou_Uri and SyukeiHou_Nyu choose whether sales and
    ''' receipts are dated by DEN_YMD or SIME_YMD. DenkuSyosai picks the column set used by
    ''' SubMakeSql_GetToksk, gokei and FncAddGokeiRow, so it must not change during a GetData call.
    ''' </summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu         '出力帳票種
        Dim KikanFr As String           '会計期間(ＦＲＯＭ)
        Dim KikanTo As String           '会計期間(ＴＯ)
        Dim SeqskCdFr As String         '相手先コード(ＦＲＯＭ)
        Dim SeqskCdTo As String         '相手先コード(ＴＯ)
        Dim SyukeiHou_Uri As FKDef.genmSyukeiHou    '集計方法(売上)
        Dim SyukeiHou_Nyu As FKDef.genmSyukeiHou    '集計方法(入金)
        Dim TokTanCd As String          '相手先担当者コード
        Dim TokJigyouCd As String       '相手先事業CD
        Dim NyukinGrpKbn As String      '入金グループ区分
        Dim TokskKbn1 As String            '相手先区分１
        Dim TokskKbn2 As String            '相手先区分2
        Dim TokskKbn3 As String            '相手先区分3
        Dim TokskKbn4 As String            '相手先区分4
        Dim TokskKbn5 As String            '相手先区分5
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu    '消費税算出方法
        Dim Jogai_Hassei0 As Boolean   '除外条件「前期繰越、売上、入金が０」
        Dim Jogai_StartZan0 As Boolean  '除外条件「期首開始残」
        Dim Jogai_EndZan0 As Boolean    '除外条件「現在残高」
        Dim Jogai_All0 As Boolean       '除外条件「すべて」
        Dim Jisya As JisyaSyuturyoku          '自社出力印字区分
        Dim DenkuSyosai As Boolean      '伝区詳細出力
        Dim Taisyo As Taisyo            '対象区分

        ''' <summary>
        ''' Resets the conditions to defaults: code-order layout, no code or class filters, both
        ''' sides summed by SeqSime, Jisya set to Nomi and no detailed slip-kind columns. The
        ''' business unit filter starts as FK01.gstrInpJigyou only when FK01.gunyKNSK_INIT_JIGYOU is
        ''' LoginJigyou; otherwise it is empty and SubMakeJokenSql adds no condition for it.
        ''' </summary>
        Public Sub Initialize()

            Me.Tyohyo = TyohyoSyu.Cd
            Me.KikanFr = ""
            Me.KikanTo = ""

            Me.SeqskCdFr = ""
            Me.SeqskCdTo = ""

            Me.SyukeiHou_Uri = FKDef.genmSyukeiHou.SeqSime
            Me.SyukeiHou_Nyu = FKDef.genmSyukeiHou.SeqSime

            Me.TokTanCd = ""

            '2017.10.02 相手先事業コード 初期値をログイン事業とするか設定追加
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.TokJigyouCd = FK01.gstrInpJigyou
            Else
                Me.TokJigyouCd = ""
            End If
            Me.NyukinGrpKbn = ""
            Me.TokskKbn1 = ""
            Me.TokskKbn2 = ""
            Me.TokskKbn3 = ""
            Me.TokskKbn4 = ""
            Me.TokskKbn5 = ""
            ' The tax method starts from FK01.gunyZEI_SANSYUTU and decides in
            ' FncMakeWk1_UriNyknData whether tax comes from ZEI or IKKATUZEI.
            Me.ZeiSyutuHou = FK01.gunyZEI_SANSYUTU
            ' Both the movement-zero and the all-zero exclusions start switched on. By default,
            ' billing codes with no sales or receipts in the period are therefore dropped even
            ' when they carry a balance.
            Me.Jogai_Hassei0 = True
            Me.Jogai_StartZan0 = False
            Me.Jogai_EndZan0 = False
            Me.Jogai_All0 = True
            Me.Jisya = JisyaSyuturyoku.Nomi
            Me.DenkuSyosai = False
            Me.Taisyo = Taisyo.Uri

        End Sub
    End Structure
    ''' <summary>
    ''' Running sums for one total row, copied field by field into a DataRow by FncAddGokeiRow.
    ''' There are two column sets: a condensed set with URI_NUKI and NYK_GENYOKIN, used when
    ''' m_Joken.DenkuSyosai is False, and a detailed set, used when it is True. URI_ZEI, URI_GOKEI
    ''' and the tegata, nebiki, sousai, kesikomi and gokei receipt fields belong to both sets.
    ''' GROUP_CD and GROUP_RM are not summed; they hold the values of the last row added.
    ''' </summary>
    Private Structure gokei
        Dim GROUP_CD As String
        Dim GROUP_RM As String
        Dim ZEN_ZAN As Decimal
        Dim KON_ZAN As Decimal
        Dim URI_NUKI As Decimal
        Dim URI_ZEI As Decimal
        Dim URI_GOKEI As Decimal
        Dim NYK_GENYOKIN As Decimal
        Dim NYK_TEGATA As Decimal
        Dim NYK_NEBIKI As Decimal
        Dim NYK_SOUSAI As Decimal
        Dim NYK_KESIKOMI As Decimal
        Dim NYK_GOKEI As Decimal
        '
        Dim URI_URIAGE As Decimal
        Dim URI_HENPIN As Decimal
        Dim URI_NEBIKI As Decimal
        Dim URI_KEIHI As Decimal
        Dim NYK_GENKIN As Decimal
        Dim NYK_KOGITTE As Decimal
        Dim NYK_FURIKOMI As Decimal
        Dim NYK_TESUURYOU As Decimal

        ''' <summary>
        ''' Zeroes only the fields of the set chosen by m_Joken.DenkuSyosai. Fields of the other set
        ''' keep their old values, which Kasan and FncAddGokeiRow never read while the flag stays
        ''' the same.
        ''' </summary>
        Public Sub Initialize()
            Me.GROUP_CD = ""
            Me.GROUP_RM = ""
            Me.ZEN_ZAN = 0
            Me.KON_ZAN = 0
            ' The flag is read at every call, so Initialize, Kasan and FncAddGokeiRow agree only
            ' if DenkuSyosai is unchanged between them.
            If m_Joken.DenkuSyosai = False Then
                Me.URI_NUKI = 0
                Me.URI_ZEI = 0
                Me.URI_GOKEI = 0
                Me.NYK_GENYOKIN = 0
                Me.NYK_TEGATA = 0
                Me.NYK_NEBIKI = 0
                Me.NYK_SOUSAI = 0
                Me.NYK_KESIKOMI = 0
                Me.NYK_GOKEI = 0
            Else
                Me.URI_URIAGE = 0
                Me.URI_HENPIN = 0
                Me.URI_NEBIKI = 0
                Me.URI_KEIHI = 0
                Me.URI_ZEI = 0
                Me.URI_GOKEI = 0
                Me.NYK_GENKIN = 0
                Me.NYK_KOGITTE = 0
                Me.NYK_FURIKOMI = 0
                Me.NYK_TESUURYOU = 0
                Me.NYK_TEGATA = 0
                Me.NYK_NEBIKI = 0
                Me.NYK_SOUSAI = 0
                Me.NYK_KESIKOMI = 0
                Me.NYK_GOKEI = 0
            End If
        End Sub
        '
        Public Sub Kasan(ByRef PI_dr As DataRow)
            ' Adds one data row to the sums. The row must carry the columns SubMakeSql_GetToksk
            ' selected for the current DenkuSyosai value. A missing column makes the indexer
            ' throw, and a DBNull amount makes CDec throw; GetData's Catch turns either into an
            ' error message. Group code and name are overwritten rather than summed, so the
            ' subtotal takes them from the group's last row. GetData adds rows only while the
            ' trimmed group code is unchanged, so that last row has the same code as the rest.
            Me.GROUP_CD = PI_dr("GROUP_CD")
            Me.GROUP_RM = PI_dr("GROUP_RM")
            ' Both balances are summed under either setting; only the movement columns depend on
            ' DenkuSyosai.
            Me.ZEN_ZAN += CDec(PI_dr("ZEN_ZAN"))
            Me.KON_ZAN += CDec(PI_dr("KON_ZAN"))
            If m_Joken.DenkuSyosai = False Then
                Me.URI_NUKI += CDec(PI_dr("URI_NUKI"))
                Me.URI_ZEI += CDec(PI_dr("URI_ZEI"))
                Me.URI_GOKEI += CDec(PI_dr("URI_GOKEI"))
                Me.NYK_GENYOKIN += CDec(PI_dr("NYK_GENYOKIN"))
                Me.NYK_TEGATA += CDec(PI_dr("NYK_TEGATA"))
                Me.NYK_NEBIKI += CDec(PI_dr("NYK_NEBIKI"))
                Me.NYK_SOUSAI += CDec(PI_dr("NYK_SOUSAI"))
                Me.NYK_KESIKOMI += CDec(PI_dr("NYK_KESIKOMI"))
                Me.NYK_GOKEI += CDec(PI_dr("NYK_GOKEI"))
            Else
                Me.URI_URIAGE += CDec(PI_dr("URI_URIAGE"))
                Me.URI_HENPIN += CDec(PI_dr("URI_HENPIN"))
                Me.URI_NEBIKI += CDec(PI_dr("URI_NEBIKI"))
                Me.URI_KEIHI += CDec(PI_dr("URI_KEIHI"))
                Me.URI_ZEI += CDec(PI_dr("URI_ZEI"))
                Me.URI_GOKEI += CDec(PI_dr("URI_GOKEI"))
                Me.NYK_GENKIN += CDec(PI_dr("NYK_GENKIN"))
                Me.NYK_KOGITTE += CDec(PI_dr("NYK_KOGITTE"))
                Me.NYK_FURIKOMI += CDec(PI_dr("NYK_FURIKOMI"))
                Me.NYK_TESUURYOU += CDec(PI_dr("NYK_TESUURYOU"))
                Me.NYK_TEGATA += CDec(PI_dr("NYK_TEGATA"))
                Me.NYK_NEBIKI += CDec(PI_dr("NYK_NEBIKI"))
                Me.NYK_SOUSAI += CDec(PI_dr("NYK_SOUSAI"))
                Me.NYK_KESIKOMI += CDec(PI_dr("NYK_KESIKOMI"))
                Me.NYK_GOKEI += CDec(PI_dr("NYK_GOKEI"))
            End If
        End Sub
    End Structure
    Private m_dsTmp As DataSet      '抽出データセット
    ''' <summary>
    ''' Sums of the current group. GetData resets them each time the group code changes and emits
    ''' them as a subtotal row in front of the next group's first row, and once more after the last
    ''' row.
    ''' </summary>
    Private m_keiGroup As gokei     '売上金額計算用ワーク（相手先グループ毎)
    ''' <summary>
    ''' Sums of every data row GetData reads, emitted once as the company total row at the end of
    ''' the table.
    ''' </summary>
    Private m_keiKaisya As gokei    '売上金額計算用ワーク（会社計）

    '-------------------------------------------------------------------------------
    '　機能：データヒット
    '　引数：O PO_ds     データセット
    '　　　：O PO_ErrMsg  エラーメッセージ
    '　戻値：   0 = 正常（該当データ無しを含む）
    '　　　：-255 = エラー
    '　説明：呼び出し元処理でデータセットを解放する事
    '-------------------------------------------------------------------------------
    Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' Starts at -255, so any Exit Function before the end reports an error, including a failed
        ' total-row insert. An empty result returns 0 with no rows added, not even the company
        ' total. The caller owns the returned DataSet and must dispose it.
        GetData = -255
        Try

            PO_ErrMsg = ""

            ' A DataSet passed in is disposed and replaced by a new one, so the caller must not
            ' keep using the object it passed.
            If PO_ds IsNot Nothing Then
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet()

            'データセット作成
            strSql.Length = 0
            ' The query text comes from SubMakeSql_GetToksk, which reads m_Joken, so the
            ' conditions must be the ones used when the work tables were filled.
            strSql.Append(SubMakeSql_GetToksk())

            ' A negative return from ExecuteAdapter is treated as failure; otherwise the rows are
            ' read back from the table named AllData.
            If gcnnMain.ExecuteAdapter(strSql.ToString(), PO_ds, "AllData") < 0 Then
                PO_ErrMsg = "売掛残高一覧データの読み込みに失敗しました"
                Exit Function
            End If

            ' No matching rows is a success with nothing inserted.
            If PO_ds.Tables("AllData").Rows.Count = 0 Then
                GetData = 0
                Exit Function
            End If

            '以下、取得したデータセットに対して、合計行の挿入処理を行う

            With PO_ds.Tables("AllData")
                ' Both sums restart at zero on every call; otherwise the module-level structures
                ' would carry totals over from the previous GetData call.
                m_keiGroup.Initialize()
                m_keiKaisya.Initialize()
                Dim i As Integer = 0
                Do While i < .Rows.Count
                    Dim dr As DataRow = .Rows(i)
                    ' Group subtotals are built only for Bnr, BnrKana, Tanto and TantoKana. For Cd
                    ' and Kana every row has the blank group code written by FncMakeWk2_FromWk1,
                    ' so only the company total is added.
                    If m_Joken.Tyohyo <> TyohyoSyu.Cd AndAlso m_Joken.Tyohyo <> TyohyoSyu.Kana Then
                        If i <> 0 Then
                            ' Relies on SubMakeSql_GetToksk sorting by GROUP_CD first, so a
                            ' group's rows are adjacent; codes are compared trimmed. Trace for
                            ' groups A, A, B: at i = 2 the code changes and the A subtotal is
                            ' inserted at index 2, moving B to index 3. i becomes 3 while dr,
                            ' taken before the insert, still points at B; the group sums restart
                            ' and B is added. The final i += 1 makes i 4, which equals the new row
                            ' count of 4, so the loop ends. The next comparison never looks at an
                            ' inserted total row.
                            If CStr(dr.Item("GROUP_CD")).Trim <> CStr(.Rows(i - 1).Item("GROUP_CD")).Trim Then
                                ' グループコードが前レコードと異なる場合
                                '１．ｸﾞﾙｰﾌﾟ計を挿入
                                If FncAddGokeiRow(False, i, PO_ds.Tables("AllData"), PO_ErrMsg) < 0 Then
                                    Exit Function
                                End If
                                'インデックスの次にシフト
                                i += 1
                                '２．グループ計を初期化
                                m_keiGroup.Initialize()
                            End If
                        End If
                        '
                        '３．ｸﾞﾙｰﾌﾟ計を加算
                        m_keiGroup.Kasan(dr)
                    End If
                    '4. 会社計を加算
                    m_keiKaisya.Kasan(dr)
                    ' Each data row is added to the company sum exactly once, because the index
                    ' steps over inserted subtotal rows.
                    i += 1
                Loop
                ' After the loop the last group still needs its subtotal. It goes after the last
                ' row, since i + 1 equals Rows.Count and InsertAt then appends. The company total
                ' is appended after that, so groups A, A, B end up as A, A, A subtotal, B, B
                ' subtotal, company total.
                If m_Joken.Tyohyo <> TyohyoSyu.Cd AndAlso m_Joken.Tyohyo <> TyohyoSyu.Kana Then
                    'ﾙｰﾌﾟ終了後最後のグループ計を挿入する（コード順・カナ順ではない場合）
                    i = .Rows.Count - 1
                    If FncAddGokeiRow(False, i + 1, PO_ds.Tables("AllData"), PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                End If
            End With

            '5, 会社合計を挿入する
            If FncAddGokeiRow(True, PO_ds.Tables("AllData").Rows.Count, PO_ds.Tables("AllData"), PO_ErrMsg) < 0 Then
                Exit Function
            End If

            GetData = 0

        Catch ex As Exception
            ' A StackTrace created inside the Catch has the running method as frame 0, so the
            ' message is the exception text followed by this module's type name and the method
            ' name. The function still returns -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：データヒット用ＳＱＬ文を返す
    '　引数：なし
    '　戻値：作成したＳＱＬ文
    '-------------------------------------------------------------------------------
    Function SubMakeSql_GetToksk() As String
        ' Returns the SQL that GetData runs against WLU30_URIKAKE_2; nothing is executed here. The
        ' inner query S sums work rows per GROUP_CD, GROUP_RM and SEQSK_CD, giving one row per
        ' combination of group and billing code. The outer query adds the master short and kana
        ' names and the two SORT_KEY columns, applies the m_Joken exclusion flags again at this
        ' summed level, and sets the row order that GetData's grouping depends on.
        Dim strSql As New System.Text.StringBuilder
        Dim sb As New System.Text.StringBuilder

        strSql.Length = 0
        sb.Length = 0

        'SELECT
        strSql.AppendLine("SELECT ")

        ' Constant zero columns that give the DataTable the SORT_KEY1 and SORT_KEY2 columns
        ' FncAddGokeiRow writes. Data rows keep 0/0, group subtotals get 0/1 and the company total
        ' gets 10/10.
        strSql.AppendLine(" 0 AS SORT_KEY1,")                           ' 抽出後処理用　計件数
        strSql.AppendLine(" 0 AS SORT_KEY2,")                           ' 抽出後処理用　計行判断
        strSql.AppendLine(" TK.TOKSK_RM,")                              ' 取引先略称
        strSql.AppendLine(" TK.TOKSK_KM,")                              ' 取引先掛名
        ' S.* brings every inner column. GetData, gokei.Kasan and FncAddGokeiRow read these by
        ' name, so renaming an alias in the inner SELECT breaks those lookups.
        strSql.AppendLine(" S.* ")                                      ' レイアウト用　取引先マスタ

        'FROM
        strSql.AppendLine("FROM ")

        'FROM
        strSql.AppendLine("( ")
        'SELECT
        strSql.AppendLine("SELECT ")

        strSql.AppendLine("WK.GROUP_CD,")                       ' グループコード
        strSql.AppendLine("WK.GROUP_RM,")                       ' グループ略称

        ' TOKSK_CD is returned empty so the column exists for the total rows FncAddGokeiRow fills;
        ' the listing is keyed by billing code only.
        strSql.AppendLine("'' AS TOKSK_CD,")                    ' 取引先コード

        strSql.AppendLine("WK.SEQSK_CD,")                       ' 請求先コード
        strSql.AppendLine("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")       ' 前月残高
        ' With DenkuSyosai False, the four sales parts collapse into URI_NUKI, and GENKIN,
        ' KOGITTE, FURIKOMI and TESUURYOU collapse into NYK_GENYOKIN. For example, sales parts of
        ' 1000, -200, -50 and 0 give URI_NUKI 750. The other branch returns each part separately,
        ' so the result columns differ and gokei must read the matching set.
        If m_Joken.DenkuSyosai = False Then
            strSql.AppendLine("(SUM(URI_URIAGE) + SUM(URI_HENPIN) + SUM(URI_NEBIKI) + SUM(URI_KEIHI)) AS URI_NUKI, ")       ' 売上
            strSql.AppendLine("SUM(URI_ZEI) AS URI_ZEI, ")             ' 消費税
            strSql.AppendLine("SUM(URI_GOKEI) AS URI_GOKEI, ")        ' 売上額合計
            strSql.AppendLine("(SUM(NYK_GENKIN) + SUM(NYK_KOGITTE) + SUM(NYK_FURIKOMI) + SUM(NYK_TESUURYOU)) AS NYK_GENYOKIN, ")      ' 現金預金計
            strSql.AppendLine("SUM(NYK_TEGATA) AS NYK_TEGATA, ")      ' 手形金額
            strSql.AppendLine("SUM(NYK_NEBIKI) AS NYK_NEBIKI, ")      ' 値引額
            strSql.AppendLine("SUM(NYK_SOUSAI) AS NYK_SOUSAI, ")      ' 相殺額
            strSql.AppendLine("SUM(NYK_KESIKOMI) AS NYK_KESIKOMI, ")      ' 消込額
            strSql.AppendLine("SUM(NYK_GOKEI) AS NYK_GOKEI, ")        ' 入金額合計
        Else
            strSql.AppendLine("SUM(URI_URIAGE) AS URI_URIAGE, ")   ' 売上額(売上）
            strSql.AppendLine("SUM(URI_HENPIN) AS URI_HENPIN, ")   ' 売上額(返品)
            strSql.AppendLine("SUM(URI_NEBIKI) AS URI_NEBIKI, ")   ' 売上額(値引）
            strSql.AppendLine("SUM(URI_KEIHI) AS URI_KEIHI, ")   ' 売上額(経費)
            strSql.AppendLine("SUM(URI_ZEI) AS URI_ZEI, ")             ' 消費税
            strSql.AppendLine("SUM(URI_GOKEI) AS URI_GOKEI, ")        ' 売上額合計
            strSql.AppendLine("SUM(NYK_GENKIN) AS NYK_GENKIN, ")     ' 現金
            strSql.AppendLine("SUM(NYK_KOGITTE) AS NYK_KOGITTE, ")    ' 小切手
            strSql.AppendLine("SUM(NYK_FURIKOMI) AS NYK_FURIKOMI, ")    ' 振込
            strSql.AppendLine("SUM(NYK_TESUURYOU) AS NYK_TESUURYOU, ")    ' 手数料
            strSql.AppendLine("SUM(NYK_TEGATA) AS NYK_TEGATA, ")      ' 手形金額
            strSql.AppendLine("SUM(NYK_NEBIKI) AS NYK_NEBIKI, ")      ' 値引額
            strSql.AppendLine("SUM(NYK_SOUSAI) AS NYK_SOUSAI, ")      ' 相殺額
            strSql.AppendLine("SUM(NYK_KESIKOMI) AS NYK_KESIKOMI, ")      ' 消込額
            strSql.AppendLine("SUM(NYK_GOKEI) AS NYK_GOKEI, ")        ' 入金額合計
        End If
        ' KON_ZAN is last and has no trailing comma, so every entry above it in both branches must
        ' keep its comma.
        strSql.AppendLine("SUM(WK.KON_ZAN) As KON_ZAN ")      ' 今月残高

        'FROM
        strSql.AppendLine("FROM WLU30_URIKAKE_2 AS WK ")    ' 売掛900帳票ワーク

        'WHERE
        strSql.AppendLine("WHERE ")

        ' Reads only rows written under the current gstrTanmatu and gstrKaiCd, the same scope
        ' FncMakeWkTbl_2 used.
        strSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")


        'GROUP BY
        strSql.AppendLine("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")   ' グループコード＆グループ略称

        strSql.AppendLine(", WK.SEQSK_CD ")     ' 請求先コード
        ' 取引先の情報があればセットする
        strSql.AppendLine(") AS S ")    ' 売掛900帳票ワーク（得意先マスタの情報が無いワーク）
        ' The inner join keeps only billing codes that have an M32_TOKSK row for gstrKaiCd. That
        ' row supplies TOKSK_RM as the printed name and TOKSK_KM as the kana sort key.
        strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")    ' 取引先マスタ
        strSql.AppendLine(" TK.TOKSK_CD = S.SEQSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")     ' 請求先コード

        '除外したい条件
        sb.Length = 0           'ｸﾘｱ
        ' Each flag that is set appends a NOT(...) clause to sb, and WHERE is written only if sb
        ' ends up non-empty. Hassei0 drops rows whose every sales and receipt sum is zero,
        ' whatever their balances. Its column list depends on DenkuSyosai because only that set
        ' exists in S.
        If m_Joken.Jogai_Hassei0 = True Then
            '１項目でも０出ないデータが存在する場合表示する
            '売上
            '１．発生が０を除外（伝区詳細出力がFalseの場合は売上額（売上・返品・値引、経費）は一つの項目で表示）
            If m_Joken.DenkuSyosai = False Then
                sb.Append("NOT (")
                sb.Append("S.URI_NUKI = 0 AND ")        '売上額(売上）＋売上額(返品)＋売上額(値引き)＋売上額(経費）
                sb.Append("S.URI_ZEI = 0 AND ")        '消費税
                sb.Append("S.URI_GOKEI = 0 AND ")             ' 売上額合計
                sb.Append("S.NYK_GENYOKIN = 0 AND ")        '現金預金計
                sb.Append("S.NYK_TEGATA = 0 AND ")        '手形金額
                sb.Append("S.NYK_NEBIKI = 0 AND ")        '値引額
                sb.Append("S.NYK_SOUSAI = 0 AND ")        '相殺額
                sb.Append("S.NYK_KESIKOMI = 0 AND ")        '消込額

                sb.AppendLine("S.NYK_GOKEI = 0) ")        '入金額合計
            Else
                sb.Append("NOT (")
                sb.Append("S.URI_URIAGE = 0 AND ")        '売上額(売上）
                sb.Append("S.URI_HENPIN = 0 AND ")        '売上額(返品)
                sb.Append("S.URI_NEBIKI = 0 AND ")        '売上額(値引き)
                sb.Append("S.URI_KEIHI = 0 AND ")        '売上額(経費）
                sb.Append("S.URI_ZEI = 0 AND ")        '消費税
                sb.Append("S.URI_GOKEI = 0 AND ")             ' 売上額合計
                sb.Append("S.NYK_GENKIN = 0 AND ")        '現金
                sb.Append("S.NYK_KOGITTE = 0 AND ")        '小切手
                sb.Append("S.NYK_FURIKOMI = 0 AND ")        '振込
                sb.Append("S.NYK_TESUURYOU = 0 AND ")        '手数料
                sb.Append("S.NYK_TEGATA = 0 AND ")        '手形金額
                sb.Append("S.NYK_NEBIKI = 0 AND ")        '値引額
                sb.Append("S.NYK_SOUSAI = 0 AND ")        '相殺額
                sb.Append("S.NYK_KESIKOMI = 0 AND ")        '消込額
                sb.AppendLine("S.NYK_GOKEI = 0) ")        '入金額合計
            End If
        End If

        ' AND is added only when sb already holds a clause, so whichever flag comes first starts
        ' without a leading AND. With the default flags the result is NOT(all movements zero) AND
        ' NOT(balances and movements all zero).
        If m_Joken.Jogai_StartZan0 = True Then
            If sb.Length <> 0 Then
                sb.Append(" AND ")
            End If
            ' ２．前月繰越残が０を除外
            sb.AppendLine("NOT (S.ZEN_ZAN = 0) ")
        End If

        ' EndZan0 drops codes whose summed KON_ZAN is zero, even if they had movements in the
        ' period.
        If m_Joken.Jogai_EndZan0 = True Then
            If sb.Length <> 0 Then
                sb.Append(" AND ")
            End If
            ' ３，現在残が０を除外
            sb.AppendLine("NOT (S.KON_ZAN = 0) ")
        End If

        ' All0 drops only rows that are zero in both balances and in every movement. Every row it
        ' removes would also be removed by Hassei0, so when both are set it removes nothing extra.
        If m_Joken.Jogai_All0 = True Then
            If sb.Length <> 0 Then
                sb.Append(" AND ")
            End If
            ' 4. オール０を除外
            If m_Joken.DenkuSyosai = False Then
                sb.Append("NOT (")
                sb.Append("S.ZEN_ZAN = 0 AND ")        '前月繰越額
                sb.Append("S.KON_ZAN = 0 AND ")        '本月繰越額
                sb.Append("S.URI_NUKI = 0 AND ")        '売上額(売上）＋売上額(返品)＋売上額(値引き)＋売上額(経費）
                sb.Append("S.URI_ZEI = 0 AND ")        '消費税
                sb.Append("S.URI_GOKEI = 0 AND ")             ' 売上額合計
                sb.Append("S.NYK_GENYOKIN = 0 AND ")        '現金預金計
                sb.Append("S.NYK_TEGATA = 0 AND ")        '手形金額
                sb.Append("S.NYK_NEBIKI = 0 AND ")        '値引額
                sb.Append("S.NYK_SOUSAI = 0 AND ")        '相殺額
                sb.Append("S.NYK_KESIKOMI = 0 AND ")        '消込額
                sb.AppendLine("S.NYK_GOKEI = 0) ")        '入金額合計
            Else
                sb.Append("NOT (")
                sb.Append("S.ZEN_ZAN = 0 AND ")        '前月繰越額
                sb.Append("S.KON_ZAN = 0 AND ")        '本月繰越額
                sb.Append("S.URI_URIAGE = 0 AND ")        '売上額(売上）
                sb.Append("S.URI_HENPIN = 0 AND ")        '売上額(返品)
                sb.Append("S.URI_NEBIKI = 0 AND ")        '売上額(値引き)
                sb.Append("S.URI_KEIHI = 0 AND ")        '売上額(経費）
                sb.Append("S.URI_ZEI = 0 AND ")        '消費税
                sb.Append("S.URI_GOKEI = 0 AND ")             ' 売上額合計
                sb.Append("S.NYK_GENKIN = 0 AND ")        '現金
                sb.Append("S.NYK_KOGITTE = 0 AND ")        '小切手
                sb.Append("S.NYK_FURIKOMI = 0 AND ")        '振込
                sb.Append("S.NYK_TESUURYOU = 0 AND ")        '手数料
                sb.Append("S.NYK_TEGATA = 0 AND ")        '手形金額
                sb.Append("S.NYK_NEBIKI = 0 AND ")        '値引額
                sb.Append("S.NYK_SOUSAI = 0 AND ")        '相殺額
                sb.Append("S.NYK_KESIKOMI = 0 AND ")        '消込額
                sb.AppendLine("S.NYK_GOKEI = 0) ")        '入金額合計
            End If
        End If

        ' With no flags set, the query keeps every summed row.
        If sb.Length <> 0 Then
            strSql.AppendLine("WHERE ")
            strSql.Append(sb.ToString())
        End If

        'ORDER BY
        strSql.AppendLine(" ORDER BY S.GROUP_CD,  ")
        ' Rows are ordered by GROUP_CD first so GetData can detect group changes. Kana, BnrKana
        ' and TantoKana then order by TOKSK_KM, and the other kinds order by billing code only.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Kana, TyohyoSyu.BnrKana, TyohyoSyu.TantoKana
                strSql.Append(" TK.TOKSK_KM, ")        '取引先掛名
                strSql.AppendLine(" S.SEQSK_CD ")       '請求先コード 
            Case Else
                strSql.AppendLine(" S.SEQSK_CD ")       '請求先コード
        End Select

        SubMakeSql_GetToksk = strSql.ToString()

    End Function

    '-------------------------------------------------------------------------------
    '　機能：ワークテーブル作成処理（帳票データ作成処理１）
    '       （売掛900帳票１次ワークへのソート済みデータ作成）
    '　引数：O PO_ErrMsg  エラーメッセージ
    '　戻値：   0 = 正常
    '　　　：-255 = エラー
    '　説明：
    '-------------------------------------------------------------------------------
    Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' CCountMax is the number of progress steps and must equal the three CountUp(0) calls
        ' below.
        Const CCountMax As Integer = 3

        ' Builds WLU30_URIKAKE_1 in a fixed order: filter text, clear, opening balances, sales and
        ' receipts, then totals. The order matters because FncMakeWk1_TotalZan computes from
        ' columns the two inserts fill. A failure or a cancel returns -255 and leaves the table as
        ' it stands at that point; nothing is undone here.
        FncMakeWkTbl_1 = -255
        Try
            PO_ErrMsg = ""

            'BarMessageに件数ワーク（残件数数/総件数)を書き込む
            m_frmSyori.SetBarValue(CCountMax, 0, 0)

            'WHERE文文字列の作成
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            '1. 売掛900帳票１次ワークのクリア
            strSql.Length = 0
            ' Clearing first matters because both insert steps only add rows. Without the delete,
            ' a rerun for the same TANID and KAISYA_CD would leave old rows that
            ' FncMakeWk2_FromWk1 would sum with the new ones.
            strSql.Append("DELETE FROM WLU30_URIKAKE_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(strSql.ToString) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            '残高データ取得、書き込み
            If FncMakeWk1_ZanData(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            '現在件数を加算(BarMessage(0個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle input, so a cancel click can set
            ' CancelClicked before the check. A cancel is reported through PO_ErrMsg and -255,
            ' like an error.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '売上入金データ取得、書き込み
            If FncMakeWk1_UriNyknData(PO_ErrMsg) < 0 Then

                Exit Function
            End If
            '現在件数を加算(BarMessage(0個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '合計、残高計算、書き込み
            If FncMakeWk1_TotalZan(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            '現在件数を加算(BarMessage(0個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            FncMakeWkTbl_1 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：WHERE文文字列の作成
    '　引数：O PO_ErrMsg  エラーメッセージ
    '　戻値：   0 = 正常
    '　　　：-255 = エラー
    '　説明：
    '-------------------------------------------------------------------------------
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds m_JokenSql from m_Joken. Each non-empty filter adds one line ending in AND.
        ' Single quotes in the values are doubled by Replace so the values stay inside the SQL
        ' literals; the payment group value goes through Com06.Com06_ForSql instead. There is no
        ' Try block, so an exception reaches the caller's Catch.
        m_JokenSql.Length = 0
        Dim strSql As New System.Text.StringBuilder
        Dim ds As New DataSet

        SubMakeJokenSql = -255

        '得意先コード条件文字列の作成
        With m_Joken
            ' 相手先コード
            If .SeqskCdFr <> "" Then
                ' The code range compares TK.SEQSK_CD as text and includes both ends. An empty
                ' From or To leaves that side open, so From 100 with an empty To keeps every code
                ' that sorts at or after 100.
                m_JokenSql.AppendLine(" TK.SEQSK_CD >= '" & Replace(.SeqskCdFr, "'", "''") & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                m_JokenSql.AppendLine(" TK.SEQSK_CD <= '" & Replace(.SeqskCdTo, "'", "''") & "' AND")
            End If
            ' 相手先事業コード
            If .TokJigyouCd <> "" Then
                m_JokenSql.AppendLine(" TK.JIGYOU_CD = '" & Replace(.TokJigyouCd, "'", "''") & "' AND")
            End If
            ' 相手先担当者コード
            If .TokTanCd <> "" Then
                m_JokenSql.AppendLine(" TK.EIG_TNT_CD = '" & Replace(.TokTanCd, "'", "''") & "' AND")
            End If
            ' 入金グループ区分
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & Com06.Com06_ForSql(.NyukinGrpKbn, False) & "' AND")
            End If
            ' 相手先区分1   地区可変対応 2010.5.14
            If .TokskKbn1 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN1 = '" & Replace(.TokskKbn1, "'", "''") & "' AND")
            End If
            ' 相手先区分2
            If .TokskKbn2 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN2 = '" & Replace(.TokskKbn2, "'", "''") & "' AND")
            End If
            ' 相手先区分3
            If .TokskKbn3 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN3 = '" & Replace(.TokskKbn3, "'", "''") & "' AND")
            End If
            ' 相手先区分4
            If .TokskKbn4 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN4 = '" & Replace(.TokskKbn4, "'", "''") & "' AND")
            End If
            ' 相手先区分5
            If .TokskKbn5 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN5 = '" & Replace(.TokskKbn5, "'", "''") & "' AND")
            End If

            '自社出力する／しない
            If .Jisya = JisyaSyuturyoku.Ari Then
                '自社出力する
            ElseIf .Jisya = JisyaSyuturyoku.Nasi Then
                '自社出力しない
                ' 相手先種別
                m_JokenSql.AppendLine(" TK.TOKSK_SYUBETU <> " & FKDef.genmTokskSyubetu.Jisya & " AND")
            ' For Nasi and Nomi, the Jisya member of FKDef.genmTokskSyubetu is concatenated into
            ' the text as a TOKSK_SYUBETU value; Ari needs no condition.
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                '自社のみを出力　のとき
                ' 相手先種別
                m_JokenSql.AppendLine(" TK.TOKSK_SYUBETU = " & FKDef.genmTokskSyubetu.Jisya & " AND")
            End If

        End With

        ' Every path that completes returns 0; problems surface only as exceptions.
        SubMakeJokenSql = 0

    End Function

    '-------------------------------------------------------------------------------
    '　機能：ワークテーブル作成
    '       （売掛900帳票２次ワーク作成処理）
    '　引数：O PO_ErrMsg  エラーメッセージ
    '　戻値：   0 = 正常
    '　　　：-255 = エラー
    '　説明：１次ファイルからのデータセット
    '       除外条件項目の取得と記録及び１次ワークからの削除
    '       売掛900帳票２次ワークの作成
    '-------------------------------------------------------------------------------
    Function FncMakeWkTbl_2(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' Seven progress steps, matching the seven CountUp(1) calls below. Steps skipped because
        ' their flag is False still count, so the bar always advances seven times.
        Const CCountMax = 7

        ' Copies WLU30_URIKAKE_1 into WLU30_URIKAKE_2 and then deletes rows; the copy must come
        ' first because the deletes act only on what it wrote. Each step is followed by the same
        ' cancel check as in FncMakeWkTbl_1.
        FncMakeWkTbl_2 = -255
        Try
            PO_ErrMsg = ""
            'BarMessageに件数ワーク（残件数数/総件数)を書き込む
            m_frmSyori.SetBarValue(CCountMax, 0, 0)

            '1. 売掛900帳票２次ワークのクリア
            strSql.Length = 0
            ' Cleared first because FncMakeWk2_FromWk1 only inserts.
            strSql.AppendLine("DELETE FROM WLU30_URIKAKE_2 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(strSql.ToString) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            '２．１次ワークからの作成
            If FncMakeWk2_FromWk1(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '  3. 請求なし現場の同時に全て０除外ﾚｺｰﾄﾞ削除
            strSql.Length = 0
            ' Runs regardless of the flags. It deletes rows with zero balances and zero movements
            ' whose code, looked up as an M32_TOKSK TOKSK_CD, has a master row whose SEQSK_CD
            ' names a different code.
            strSql.AppendLine("DELETE WL2 FROM WLU30_URIKAKE_2 AS WL2 ")     ' 売掛900帳票２次ワーク
            strSql.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")              ' 取引先マスタ
            strSql.AppendLine("TK.TOKSK_CD=WL2.SEQSK_CD AND TK.KAISYA_CD= '" & gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")

            '各項目が全て０且つ、残高が０且つ、取引先マスタの請求先コードと異なる場合が対象
            strSql.AppendLine("(URI_URIAGE = 0 AND URI_HENPIN = 0 AND URI_NEBIKI = 0 AND ")
            strSql.AppendLine(" URI_KEIHI = 0 AND URI_ZEI = 0 AND URI_GOKEI = 0 AND NYK_GENKIN = 0 AND ")
            strSql.AppendLine(" NYK_KOGITTE = 0 AND NYK_FURIKOMI = 0 AND NYK_TESUURYOU = 0 AND NYK_TEGATA = 0 AND ")
            strSql.AppendLine(" NYK_NEBIKI = 0 AND NYK_SOUSAI = 0 AND NYK_GOKEI = 0 ) AND ")
            strSql.AppendLine("(ZEN_ZAN = 0) AND ")
            strSql.AppendLine("(KON_ZAN = 0) AND ")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            ' The join makes WL2.SEQSK_CD equal TK.TOKSK_CD, so this test compares the master's
            ' own code with its SEQSK_CD.
            strSql.AppendLine(" WL2.SEQSK_CD <> TK.SEQSK_CD AND ")
            strSql.AppendLine(" WL2.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(strSql.ToString) < 0 Then
                PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(請求なし現場の同時に全て０除外ﾚｺｰﾄﾞ削除)"
                Exit Function
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '3. 発生０除外ﾚｺｰﾄﾞ削除
            If m_Joken.Jogai_Hassei0 = True Then
                ' Hassei0 deletes rows whose every sales and receipt column is zero, even when
                ' ZEN_ZAN or KON_ZAN is not. SubMakeSql_GetToksk applies the same test again after
                ' regrouping.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLU30_URIKAKE_2 WHERE ")
                '各項目が全て０の場合が対象
                strSql.AppendLine("(URI_URIAGE = 0 AND URI_HENPIN = 0 AND URI_NEBIKI = 0 AND ")
                strSql.AppendLine(" URI_KEIHI = 0 AND URI_ZEI = 0 AND URI_GOKEI = 0 AND NYK_GENKIN = 0 AND ")
                strSql.AppendLine(" NYK_KOGITTE = 0 AND NYK_FURIKOMI = 0 AND NYK_TESUURYOU = 0 AND NYK_TEGATA = 0 AND ")
                strSql.AppendLine(" NYK_NEBIKI = 0 AND NYK_SOUSAI = 0 AND NYK_KESIKOMI = 0 AND NYK_GOKEI = 0 ) AND ")
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(strSql.ToString) < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(発生0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '4. 開始残高が０除外ﾚｺｰﾄﾞ削除
            If m_Joken.Jogai_StartZan0 = True Then
                ' StartZan0 deletes rows whose opening balance ZEN_ZAN is zero, regardless of
                ' movements.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLU30_URIKAKE_2 WHERE ")
                ' 開始残高０の場合が対象
                strSql.AppendLine("(ZEN_ZAN = 0) AND ")
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                '実行
                If gcnnMain.RunSql(strSql.ToString) < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(開始残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            '5. 終了残高が０除外ﾚｺｰﾄﾞ削除
            If m_Joken.Jogai_EndZan0 = True Then
                ' EndZan0 deletes rows whose closing balance KON_ZAN is zero, even when they had
                ' movements in the period.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLU30_URIKAKE_2 ")
                strSql.AppendLine("WHERE ")
                strSql.AppendLine("(KON_ZAN = 0) AND ")
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                '実行
                If gcnnMain.RunSql(strSql.ToString) < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(終了残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            '5. オール０除外ﾚｺｰﾄﾞ削除
            If m_Joken.Jogai_All0 = True Then
                ' All0 deletes only rows where both balances and every movement are zero.
                strSql.Length = 0
                strSql.AppendLine("DELETE FROM WLU30_URIKAKE_2 ")
                strSql.AppendLine("WHERE ")
                strSql.AppendLine("(URI_URIAGE = 0 AND URI_HENPIN = 0 AND URI_NEBIKI = 0 AND ")
                strSql.AppendLine(" URI_KEIHI = 0 AND URI_ZEI = 0 AND URI_GOKEI = 0 AND NYK_GENKIN = 0 AND ")
                strSql.AppendLine(" NYK_KOGITTE = 0 AND NYK_FURIKOMI = 0 AND NYK_TESUURYOU = 0 AND NYK_TEGATA = 0 AND ")
                strSql.AppendLine(" NYK_NEBIKI = 0 AND NYK_SOUSAI = 0 AND NYK_KESIKOMI = 0 AND NYK_GOKEI = 0 ) AND ")
                strSql.AppendLine("(ZEN_ZAN = 0) AND ")
                strSql.AppendLine("(KON_ZAN = 0) AND ")
                strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                '実行
                If gcnnMain.RunSql(strSql.ToString) < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(同時に全て０除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            '使用区分ＯＦＦレコード削除
            strSql.Length = 0
            ' Runs regardless of the flags. It deletes rows whose TOKSK_CD belongs to a row of the
            ' same table that is zero in every balance and movement column and whose M32_TOKSK row
            ' has SIYO_KBN 0.
            strSql.AppendLine("DELETE FROM WLU30_URIKAKE_2 ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' AND ")
            strSql.AppendLine(" TOKSK_CD IN ( ")
            strSql.AppendLine(" SELECT WK.TOKSK_CD FROM ")
            '取引先マスタにある相手先を対象にしたいので
            strSql.AppendLine(" WLU30_URIKAKE_2 AS WK ")
            strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            ' The SIYO_KBN test sits in the join condition, so rows whose master has any other
            ' SIYO_KBN, or no master at all, never enter the subquery.
            strSql.AppendLine(" TK.SIYO_KBN = 0 AND ")           '取引先マスタ使用区分
            strSql.AppendLine(" TK.TOKSK_CD = WK.TOKSK_CD AND TK.KAISYA_CD = WK.KAISYA_CD ")
            strSql.AppendLine("WHERE ")
            '各項目が全て０開始、本月残高が同時に全て０の場合が対象
            strSql.AppendLine(" WK.ZEN_ZAN = 0 AND WK.URI_URIAGE = 0 AND ")
            strSql.AppendLine(" WK.URI_HENPIN = 0 AND WK.URI_NEBIKI = 0 AND ")
            strSql.AppendLine(" WK.URI_KEIHI = 0 AND WK.URI_ZEI = 0 AND WK.URI_GOKEI = 0 AND ")
            strSql.AppendLine(" WK.NYK_GENKIN = 0 AND WK.NYK_KOGITTE = 0 AND WK.NYK_FURIKOMI = 0 AND ")
            strSql.AppendLine(" WK.NYK_TESUURYOU = 0 AND WK.NYK_TEGATA = 0 AND WK.NYK_NEBIKI = 0 AND ")
            strSql.AppendLine(" WK.NYK_SOUSAI = 0 AND WK.NYK_KESIKOMI = 0 AND WK.NYK_GOKEI = 0 AND ")
            strSql.AppendLine(" WK.KON_ZAN = 0 AND ")
            strSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine(" WK.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSql.AppendLine(")")

            '実行
            If gcnnMain.RunSql(strSql.ToString) < 0 Then
                PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(使用区分OFFﾚｺｰﾄﾞ削除)"
                Exit Function
            End If
            '現在件数を加算(BarMessage(1個目のバーの)残件数を1減らし、プログレスバーに値を設定)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                'ユーザの操作により処理が中断された場合
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            FncMakeWkTbl_2 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：売掛900帳票１次ワークからデータを取得し２次ワークへ書き込む
    '　引数：O PO_ErrMsg  エラーメッセージ
    '　戻値：   0 = 正常
    '　　　：-255 = エラー
    '　説明：
    '-------------------------------------------------------------------------------
    Private Function FncMakeWk2_FromWk1(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' Inserts one WLU30_URIKAKE_2 row per billing code. The subquery WK sums every
        ' WLU30_URIKAKE_1 row of that code whatever its DATA_TYPE, and since each of those rows
        ' carries one kind of amount, the sum puts all kinds on one line. The join to M32_TOKSK on
        ' TOKSK_CD = SEQSK_CD supplies the group keys, and a billing code without a master row for
        ' gstrKaiCd is dropped here.
        FncMakeWk2_FromWk1 = -255
        Try
            PO_ErrMsg = ""

            '売掛900帳票２次ワークへ売掛900帳票１次ワークからのデータを書き込む
            strSql.Length = 0
            strSql.AppendLine("INSERT INTO WLU30_URIKAKE_2")
            strSql.AppendLine(" (")
            strSql.AppendLine(" TANID, ")               '端末ID
            strSql.AppendLine(" KAISYA_CD, ")         '会社コード
            strSql.AppendLine(" GROUP_CD, ")    'グループコード
            strSql.AppendLine(" GROUP_RM, ")     ' グループコード略称
            strSql.AppendLine(" TOKSK_CD, ")       ' 取引先コード
            strSql.AppendLine(" SEQSK_CD, ")   '請求先コード 
            strSql.AppendLine(" ZEN_ZAN, ")                   '前月残
            strSql.AppendLine(" URI_URIAGE, ")      '売上額(売上）
            strSql.AppendLine(" URI_HENPIN, ")      '売上額(返品)
            strSql.AppendLine(" URI_NEBIKI, ")      '売上額(値引)
            strSql.AppendLine(" URI_KEIHI, ")       '売上額(経費）
            strSql.AppendLine(" URI_ZEI, ")         '消費税
            strSql.AppendLine(" URI_GOKEI,")             ' 売上額合計
            strSql.AppendLine(" NYK_GENKIN, ")      '現金
            strSql.AppendLine(" NYK_KOGITTE, ")     '小切手
            strSql.AppendLine(" NYK_FURIKOMI, ")    '振込
            strSql.AppendLine(" NYK_TESUURYOU, ")   '手数料
            strSql.AppendLine(" NYK_TEGATA, ")      '手形金額
            strSql.AppendLine(" NYK_NEBIKI, ")      '値引額
            strSql.AppendLine(" NYK_SOUSAI, ")      '相殺額
            strSql.AppendLine(" NYK_KESIKOMI, ")    '消込額
            strSql.AppendLine(" NYK_GOKEI, ")             ' 入金額合計
            strSql.AppendLine(" KON_ZAN, ")      '本月残
            strSql.AppendLine(" TRK_YMD, ")       ' 登録年月日
            strSql.AppendLine(" MNT_YMD, ")       ' 保守年月日
            strSql.AppendLine(" INPMAN")             ' 入力者
            strSql.AppendLine(")")

            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" '" & gstrTanmatu & "', ")
            strSql.AppendLine(" '" & gstrKaiCd & "', ")

            ' The group code and name depend on the layout. Bnr kinds use the class code with its
            ' name from M31_TOKSK_BNR, Tanto kinds use the sales staff code with its name from
            ' M29_TANTO, and Cd and Kana use fixed blanks so every row shares one group. This
            ' Select must stay in step with the one that adds the LEFT JOIN, because these
            ' expressions refer to the BNR and TN aliases.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr, TyohyoSyu.BnrKana
                    strSql.AppendLine(" TK.TOKSK_BNR_CD, ")   '取引先分類コード
                    ' The LEFT JOIN yields NULL when no master row matches, and IsNull turns that
                    ' into a single space.
                    strSql.AppendLine(" IsNull(BNR.TOKSK_BNR_NM, ' '), ")     ' 取引先分類略称
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    strSql.AppendLine(" TK.EIG_TNT_CD, ")                         '営業担当者コード
                    strSql.AppendLine(" IsNull(TN.TAN_RM, ' '), ")                '担当者略称
                Case Else
                    ' Space(4) and Space(10) make every row's group code and name identical, so
                    ' GetData's trimmed comparison never sees a change.
                    strSql.AppendLine(" '" & Space(4) & "', ")   '取引先分類コード
                    strSql.AppendLine(" '" & Space(10) & "', ")    ' 取引先分類略称
            End Select

            ' TOKSK_CD is the empty string the subquery returns, so rows in WLU30_URIKAKE_2 carry
            ' no customer code.
            strSql.AppendLine(" WK.TOKSK_CD, ")                 ' 取引先コード
            strSql.AppendLine(" WK.SEQSK_CD, ")                '請求先コード 
            ' The first table's ZENZAN and KONZAN fill the second table's ZEN_ZAN and KON_ZAN.
            ' This SELECT list must stay in the same order as the column list above.
            strSql.AppendLine(" WK.ZENZAN, ")             ' 前月残
            strSql.AppendLine(" WK.URI_URIAGE, ")      '売上額(売上）
            strSql.AppendLine(" WK.URI_HENPIN, ")      '売上額(返品)
            strSql.AppendLine(" WK.URI_NEBIKI, ")      '売上額(値引)
            strSql.AppendLine(" WK.URI_KEIHI,  ")         '売上額(経費）
            strSql.AppendLine(" WK.URI_ZEI, ")         '消費税
            strSql.AppendLine(" WK.URI_GOKEI, ")      '売上額合計
            strSql.AppendLine(" WK.NYK_GENKIN, ")      '現金
            strSql.AppendLine(" WK.NYK_KOGITTE, ")      '小切手
            strSql.AppendLine(" WK.NYK_FURIKOMI, ")      '振込
            strSql.AppendLine(" WK.NYK_TESUURYOU, ")      '手数料
            strSql.AppendLine(" WK.NYK_TEGATA, ")      '手形金額
            strSql.AppendLine(" WK.NYK_NEBIKI, ")      '値引額
            strSql.AppendLine(" WK.NYK_SOUSAI, ")      '相殺額
            strSql.AppendLine(" WK.NYK_KESIKOMI, ")      '消込額
            strSql.AppendLine(" WK.NYK_GOKEI, ")     ' 入金額合計
            strSql.AppendLine(" WK.KONZAN, ")             ' 今月残
            strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            strSql.AppendLine(" '" & gstrInpMan & "' ")

            'FROM
            strSql.AppendLine("FROM")
            strSql.AppendLine(" M32_TOKSK AS TK ")
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr, TyohyoSyu.BnrKana
                    ' 取引先分類略称の設定
                    strSql.AppendLine(" LEFT JOIN M31_TOKSK_BNR AS BNR ON ")     '取引先分類マスタ
                    strSql.AppendLine(" BNR.TOKSK_BNR_CD = TK.TOKSK_BNR_CD AND BNR.KAISYA_CD = '" & gstrKaiCd & "' ")     '取引先分類コード 
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    ' 担当者略称の設定
                    strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")          '担当者マスタ
                    strSql.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND ")         '営担コード
                    strSql.AppendLine(" TN.KAISYA_CD = '" & gstrKaiCd & "' ")	'会社コード
            End Select
            strSql.AppendLine(" INNER JOIN (")
            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" '' AS TOKSK_CD, ")      '取引先コード
            strSql.AppendLine(" SEQSK_CD, ")  '請求先コード 
            strSql.AppendLine(" SUM(ZENZAN) AS ZENZAN, ")             ' 前月残
            strSql.AppendLine(" SUM(URI_URIAGE) AS URI_URIAGE, ")        ' 売上額(売上）
            strSql.AppendLine(" SUM(URI_HENPIN) AS URI_HENPIN, ")      '売上額(返品)
            strSql.AppendLine(" SUM(URI_NEBIKI) AS URI_NEBIKI, ")        ' 売上額(値引)
            strSql.AppendLine(" SUM(URI_KEIHI) AS URI_KEIHI, ")        '売上額(経費）
            strSql.AppendLine(" SUM(URI_ZEI) AS URI_ZEI, ")          '消費税
            strSql.AppendLine(" SUM(URI_GOKEI) AS URI_GOKEI, ")          ' 売上額合計
            strSql.AppendLine(" SUM(NYK_GENKIN) AS NYK_GENKIN, ")              ' 現金
            strSql.AppendLine(" SUM(NYK_KOGITTE) AS NYK_KOGITTE, ")              ' 小切手
            strSql.AppendLine(" SUM(NYK_FURIKOMI) AS NYK_FURIKOMI, ")              ' 振込
            strSql.AppendLine(" SUM(NYK_TESUURYOU) AS NYK_TESUURYOU, ")              '手数料
            strSql.AppendLine(" SUM(NYK_TEGATA) AS NYK_TEGATA, ")        '手形金額
            strSql.AppendLine(" SUM(NYK_NEBIKI) AS NYK_NEBIKI, ")        '値引額
            strSql.AppendLine(" SUM(NYK_SOUSAI) AS NYK_SOUSAI, ")        '相殺額
            strSql.AppendLine(" SUM(NYK_KESIKOMI) AS NYK_KESIKOMI, ")        '消込額
            strSql.AppendLine(" SUM(NYK_GOKEI) AS NYK_GOKEI, ")          ' 入金額合計
            strSql.AppendLine(" SUM(KONZAN) AS KONZAN ")        ' 今月残
            strSql.AppendLine(" FROM WLU30_URIKAKE_1 ")
            strSql.AppendLine(" WHERE  ")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY ")
            strSql.AppendLine(" SEQSK_CD ")   '請求先コード 
            strSql.AppendLine(" ) AS WK ON ")
            ' The summed billing code must match a master TOKSK_CD, and the WHERE below restricts
            ' that master to gstrKaiCd.
            strSql.AppendLine(" WK.SEQSK_CD = TK.TOKSK_CD ")  '取引先コード
            strSql.AppendLine("WHERE ")
            ' 会社コード
            strSql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "'")

            '実行
            If gcnnMain.RunSql(strSql.ToString) < 0 Then
                PO_ErrMsg = "売掛2次ワークの更新に失敗しました。"
                Exit Function
            End If

            FncMakeWk2_FromWk1 = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：Table_１への請求残高データの取得
    '　引数：O PO_ErrMsg  エラーメッセージ
    '　戻値：実行結果
    '　説明：
    '　　　：        m_JokenSql  'WHERE文文字列（共用）　必要な場合、使用する前に処理を実行すること
    '-------------------------------------------------------------------------------
    Private Function FncMakeWk1_ZanData(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' Inserts one row with DATA_TYPE 'ZAN' for each master row of gstrKaiCd that has an
        ' M63_SEQSK_ZAN row under the same code, storing ST_URZN_KIN as KAISI_ZAN.
        ' FncMakeWk1_TotalZan later starts both balances from that value. m_JokenSql must already
        ' hold the current filters.
        FncMakeWk1_ZanData = -255
        Try
            PO_ErrMsg = ""

            '売掛900帳票1次ワークへの請求残データの書き込み
            strSql.Length = 0
            strSql.AppendLine("INSERT INTO WLU30_URIKAKE_1 (")
            strSql.AppendLine(" TANID, ")              ' 端末ID
            strSql.AppendLine(" KAISYA_CD, ")        ' 会社コード
            strSql.AppendLine(" DATA_TYPE, ")      ' データタイプ
            strSql.AppendLine(" SEQSK_CD, ")   '請求先コード
            strSql.AppendLine(" KAISI_ZAN, ")                 ' 期首残(残高マスタの開始残高はこのフィールド値)
            strSql.AppendLine(" TRK_YMD, ")      ' 登録年月日
            strSql.AppendLine(" MNT_YMD, ")      ' 保守年月日
            strSql.AppendLine(" INPMAN ")       ' 入力者
            strSql.AppendLine(") ")

            strSql.AppendLine(" SELECT ")
            strSql.AppendLine(" '" & gstrTanmatu & "', ")
            strSql.AppendLine(" '" & gstrKaiCd & "', ")
            ' The DATA_TYPE literal marks rows by source: 'ZAN' here, and the amount column name
            ' in FncMakeWk1_UriNyknData.
            strSql.AppendLine(" 'ZAN', ")
            strSql.AppendLine(" ZAN.SEQSK_CD, ")  '請求先コード
            strSql.AppendLine(" ZAN.ST_URZN_KIN, ")
            strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            strSql.AppendLine(" '" & gstrInpMan & "' ")

            'FROM
            strSql.AppendLine("FROM")
            strSql.AppendLine(" M32_TOKSK AS TK ")       '得意先マスタ
            strSql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
            strSql.AppendLine(" ZAN.SEQSK_CD = TK.TOKSK_CD AND ")
            strSql.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")   '会社コード

            'WHERE
            strSql.AppendLine("WHERE")
            ' m_JokenSql sits between WHERE and the company condition. It is either empty or a run
            ' of conditions each ending in AND, so the company condition always completes the
            ' clause.
            strSql.Append(m_JokenSql)
            ' 会社コード
            strSql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            '実行
            If gcnnMain.RunSql(strSql.ToString) <> 0 Then
                ' Here any nonzero RunSql result counts as failure, whereas FncMakeWkTbl_1 tests
                ' its own RunSql call with < 0.
                PO_ErrMsg = "売掛1次ワークの更新に失敗しました。(残高データ)"
                Exit Function
            End If

            FncMakeWk1_ZanData = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：売掛900帳票１次ワークへのデータの取得と書き込み
    '　引数：O PO_ErrMsg  エラーメッセージ
    '　戻値：   0 = 正常
    '　　　：-255 = エラー
    '　説明：
    '　　　：        m_JokenSql  'WHERE文文字列（共用）　必要な場合、使用する前に処理を実行すること
    '-------------------------------------------------------------------------------
    Private Function FncMakeWk1_UriNyknData(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' Runs one INSERT ... SELECT per KinKbn bucket into WLU30_URIKAKE_1. Each statement groups
        ' by TUR.TOKSK_CD and TK.SEQSK_CD, fills only the amount column of its bucket, and sets
        ' DATA_TYPE to that column's name. The loop stops at the first failing statement, leaving
        ' the buckets already inserted in the table.
        FncMakeWk1_UriNyknData = -255
        Try
            PO_ErrMsg = ""

            'KinKbn
            '0 "売上額(売上）"
            '1 "売上額(返品)"
            '2 "売上額(値引)"
            '3 "売上額(経費）"
            '4 "消費税
            '5 "売上額合計 
            '6 "現金"
            '7 "小切手"
            '8 "振込"
            '9 "手数料
            '10 "手形金額"
            '11 "値引額"
            '12 "相殺額"
            '13 "消込額"
            '14 "前残　売掛高"
            '15 "前残　入金高"

            For i As Integer = 0 To 15

                '売掛900帳票1次ワークへの売上入金データの書き込み
                strSql.Length = 0

                'INSERT INTO
                strSql.AppendLine("INSERT INTO WLU30_URIKAKE_1 (")
                strSql.AppendLine(" TANID, ")      '端末ID
                strSql.AppendLine(" KAISYA_CD, ")      '会社コード
                strSql.AppendLine(" DATA_TYPE, ")      'データタイプ
                strSql.AppendLine(" TOKSK_CD, ")      '取引先コード
                strSql.AppendLine(" SEQSK_CD, ")      '請求先コード
                ' The target column here and the DATA_TYPE literal below are chosen by the same
                ' index and must name the same column. Select Case on i works because the KinKbn
                ' values are 0 to 15.
                Select Case i
                    Case KinKbn.Uriage
                        strSql.AppendLine(" URI_URIAGE, ")    '売上額(売上）
                    Case KinKbn.Henpin
                        strSql.AppendLine(" URI_HENPIN, ")    '売上額(返品)
                    Case KinKbn.Nebiki
                        strSql.AppendLine(" URI_NEBIKI, ")    '売上額(値引)
                    Case KinKbn.Keihi
                        strSql.AppendLine(" URI_KEIHI, ")      '経費
                    Case KinKbn.Urizei
                        strSql.AppendLine(" URI_ZEI, ")     '消費税
                    Case KinKbn.UriTotal
                        strSql.AppendLine(" GEN_URI_TOTAL, ")     '売上額合計
                    Case KinKbn.NyuGenkin
                        strSql.AppendLine(" NYK_GENKIN, ")    '現金
                    Case KinKbn.NyuKogitte
                        strSql.AppendLine(" NYK_KOGITTE, ")    '小切手
                    Case KinKbn.NyuFurikomi
                        strSql.AppendLine(" NYK_FURIKOMI, ")    '振込
                    Case KinKbn.NyuTesuuryou
                        strSql.AppendLine(" NYK_TESUURYOU, ")    '手数料
                    Case KinKbn.NyuTegata
                        strSql.AppendLine(" NYK_TEGATA, ")    '手形金額
                    Case KinKbn.NyuNebiki
                        strSql.AppendLine(" NYK_NEBIKI, ")    '値引額
                    Case KinKbn.NyuSousai
                        strSql.AppendLine(" NYK_SOUSAI, ")    '相殺額
                    Case KinKbn.NyuKesikomi
                        strSql.AppendLine(" NYK_KESIKOMI, ")    '消込額
                    Case KinKbn.ZanUrikake
                        strSql.AppendLine(" ZENZAN_URI, ")
                    Case KinKbn.ZanNyukin
                        strSql.AppendLine(" ZENZAN_NYK, ")
                End Select
                strSql.AppendLine(" TRK_YMD, ")       '登録年月日
                strSql.AppendLine(" MNT_YMD, ")       '保守年月日
                strSql.AppendLine(" INPMAN ")        '入力者
                strSql.AppendLine(")  ")

                strSql.AppendLine(" SELECT ")
                strSql.AppendLine(" '" & gstrTanmatu & "', ")
                strSql.AppendLine(" '" & gstrKaiCd & "', ")
                Select Case i
                    Case KinKbn.Uriage
                        strSql.AppendLine(" 'URI_URIAGE', ")  '売上額(売上）
                    Case KinKbn.Henpin
                        strSql.AppendLine(" 'URI_HENPIN', ")    '売上額(返品)
                    Case KinKbn.Nebiki
                        strSql.AppendLine(" 'URI_NEBIKI', ")    '売上額(値引)
                    Case KinKbn.Keihi
                        strSql.AppendLine(" 'URI_KEIHI', ")      '経費
                    Case KinKbn.Urizei
                        strSql.AppendLine(" 'URI_ZEI', ")     '消費税
                    Case KinKbn.UriTotal
                        strSql.AppendLine(" 'GEN_URI_TOTAL', ")     '売上額合計
                    Case KinKbn.NyuGenkin
                        strSql.AppendLine(" 'NYK_GENKIN', ")    '現金
                    Case KinKbn.NyuKogitte
                        strSql.AppendLine(" 'NYK_KOGITTE', ")    '小切手
                    Case KinKbn.NyuFurikomi
                        strSql.Append(" 'NYK_FURIKOMI', ")    '振込
                    Case KinKbn.NyuTesuuryou
                        strSql.AppendLine(" 'NYK_TESUURYOU', ")    '手数料
                    Case KinKbn.NyuTegata
                        strSql.AppendLine(" 'NYK_TEGATA', ")    '手形金額
                    Case KinKbn.NyuNebiki
                        strSql.AppendLine(" 'NYK_NEBIKI', ")    '値引額
                    Case KinKbn.NyuSousai
                        strSql.AppendLine(" 'NYK_SOUSAI', ")    '相殺額
                    Case KinKbn.NyuKesikomi
                        strSql.AppendLine(" 'NYK_KESIKOMI', ")    '消込額
                    Case KinKbn.ZanUrikake
                        strSql.AppendLine(" 'ZENZAN_URI', ")
                    Case KinKbn.ZanNyukin
                        strSql.AppendLine(" 'ZENZAN_NYK', ")
                End Select
                ' TOKSK_CD comes from the slip rows. SEQSK_CD is the SEQSK_CD of the master row
                ' whose TOKSK_CD equals the slip's billing code, and FncMakeWk2_FromWk1 later
                ' groups on it.
                strSql.AppendLine(" TUR.TOKSK_CD, ")   '得意先コード
                strSql.AppendLine(" TK.SEQSK_CD, ")   '請求先コード

                ' The amount depends on the bucket. The four sales parts take the ZEIOFF sum.
                ' Urizei takes ZEI when ZeiSyutuHou is Gyou and IKKATUZEI otherwise, and
                ' ZanUrikake adds that same tax choice to ZEIOFF. Every other bucket takes ZEIOFF
                ' + ZEI. ISNULL turns an all-NULL sum into 0. Example with ZEIOFF 1000, ZEI 80,
                ' IKKATUZEI 100 and a method other than Gyou: Urizei 100, ZanUrikake 1100,
                ' UriTotal 1080.
                Select Case i
                    Case KinKbn.Uriage To KinKbn.Keihi
                        '売上額（税抜）
                        strSql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) AS ZEIOFF,")
                    Case KinKbn.Urizei
                        '消費税（算出方法により行単位の税額または一括税額）
                        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                            strSql.AppendLine(" ISNULL(SUM(TUR.ZEI), 0) AS ZEI,")
                            Exit Select
                        End If
                        strSql.AppendLine(" ISNULL(SUM(TUR.IKKATUZEI), 0) AS IKKATUZEI,")
                    ' ZanUrikake follows the tax method just as Urizei does, so the pre-period
                    ' sales match how the period's tax is counted.
                    Case KinKbn.ZanUrikake
                        '前残・売掛（税込、算出方法により行単位の税額または一括税額）
                        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                            strSql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) + ISNULL(SUM(TUR.ZEI), 0) AS KIN,")
                            Exit Select
                        End If
                        strSql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) + ISNULL(SUM(TUR.IKKATUZEI), 0) AS KIN,")
                    Case Else
                        '税込金額
                        strSql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) + ISNULL(SUM(TUR.ZEI), 0) AS KIN,")
                End Select
                ' 登録、保守年月日
                strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                ' 入力者
                strSql.AppendLine(" '" & gstrInpMan & "' ")

                strSql.AppendLine("FROM")
                strSql.AppendLine(" M32_TOKSK AS TK ")       '得意先マスタ
                strSql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
                strSql.AppendLine(" ZAN.SEQSK_CD = TK.TOKSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")   '会社コード
                ' Sales buckets (Uriage to UriTotal, and ZanUrikake) read slip rows with
                ' DEN_BNR_CD 5 or 9 whose header is in D11_URI_HD; the others read DEN_BNR_CD 6
                ' rows whose header is in D71_NYUKN_HD. Both headers use the alias UNH, so the
                ' date conditions below can name UNH.DEN_YMD or UNH.SIME_YMD either way. Only rows
                ' whose KEIJO_FL equals FKDef.genmKeijoFl.Zumi are read.
                Select Case i
                    Case KinKbn.Uriage To KinKbn.UriTotal, KinKbn.ZanUrikake
                        strSql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")    '売上入金データ
                        strSql.AppendLine(" TUR.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")        ' 仕訳済フラグ 2003.12.25
                        strSql.AppendLine(" (TUR.DEN_BNR_CD = '5' OR TUR.DEN_BNR_CD = '9') AND ")
                        strSql.AppendLine(" TUR.SEQSK_CD = TK.TOKSK_CD AND TUR.KAISYA_CD = '" & gstrKaiCd & "'")
                        strSql.AppendLine(" INNER JOIN D11_URI_HD AS UNH ON ")  '請求データ（売上）
                        strSql.AppendLine(" UNH.DATA_NO = TUR.DATA_NO AND UNH.KAISYA_CD = '" & gstrKaiCd & "' ")   '会社コード
                    Case Else
                        strSql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")    '売上入金データ
                        strSql.AppendLine(" TUR.KEIJO_FL = " & FKDef.genmKeijoFl.Zumi & " AND ")        ' 仕訳済フラグ 2003.12.25
                        strSql.AppendLine(" TUR.DEN_BNR_CD = '6' AND ")
                        strSql.AppendLine(" TUR.SEQSK_CD = TK.TOKSK_CD AND TUR.KAISYA_CD = '" & gstrKaiCd & "'")
                        strSql.AppendLine(" INNER JOIN D71_NYUKN_HD AS UNH ON ")  '入金データ
                        strSql.AppendLine(" UNH.DATA_NO = TUR.DATA_NO AND UNH.KAISYA_CD = '" & gstrKaiCd & "' ")   '会社コード
                End Select
                ' C06_DENKU supplies URIK_FUGO and GENKAKE_FL for the buckets filtered on them.
                ' Because it is an inner join, a slip whose DENKU_CD has no row for gstrKaiCd is
                ' left out of every bucket.
                strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                strSql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")   '会社コード

                '条件
                strSql.AppendLine("WHERE")
                ' Most buckets select slip kinds by trimmed DENKU_CD. Urizei, UriTotal and
                ' ZanUrikake instead take every kind with URIK_FUGO 1 whose GENKAKE_FL is not
                ' Genkin, and NyuSousai and ZanNyukin take URIK_FUGO -1 kinds minus the listed
                ' codes. Each fragment ends in AND so the date condition can follow.
                Select Case i
                    Case KinKbn.Uriage
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSql.AppendLine("'510') AND ")

                    Case KinKbn.Henpin
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSql.AppendLine("'511') AND ")

                    Case KinKbn.Nebiki
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSql.AppendLine("'512') AND ")

                    Case KinKbn.Keihi
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSql.AppendLine("'513') AND ")

                    Case KinKbn.Urizei
                        strSql.AppendLine(" DN.GENKAKE_FL <> " & FKDef.genmGenKakeFl.Genkin & "AND ")    ' 現金回収分の消費税金額は含まない 2007.09.09
                        strSql.AppendLine(" DN.URIK_FUGO = " & 1 & " AND ")        ' 売掛高符号 2007.07.03
                    Case KinKbn.UriTotal
                        strSql.AppendLine(" DN.URIK_FUGO = " & 1 & "  AND")        ' 売掛高符号 2007.07.03
                        strSql.AppendLine(" DN.GENKAKE_FL <> " & FKDef.genmGenKakeFl.Genkin & " AND ")    ' 現金回収分の消費税金額は含まない 2007.09.09
                    Case KinKbn.NyuGenkin
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('612') AND ")

                    Case KinKbn.NyuKogitte
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('613') AND ")

                    Case KinKbn.NyuFurikomi
                        Dim STR_FURIKOMI As String = "'610','61W','61X'"
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (" & STR_FURIKOMI & ") AND ")

                    Case KinKbn.NyuTesuuryou
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('611') AND ")

                    Case KinKbn.NyuTegata
                        Dim STR_TEGATA As String = "'614','61D','61F'"
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (" & STR_TEGATA & ") AND ")

                    Case KinKbn.NyuNebiki
                        'DENKU_CD = 626 を 617,61Y,61Zに変更 09.2.17
                        Dim STR_NEBIKI As String = "'617','61Y','61Z'"
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (" & STR_NEBIKI & ") AND ")

                    ' NyuSousai excludes every code used by the named receipt buckets and by
                    ' NyuKesikomi, so no code lands both here and in one of those buckets.
                    Case KinKbn.NyuSousai
                        strSql.AppendLine(" DN.URIK_FUGO = " & -1 & " AND")        ' 売掛高符号 2007.07.03

                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) NOT IN (")
                        strSql.AppendLine("'612', ")
                        strSql.AppendLine("'613', ")
                        strSql.AppendLine("'610', ")
                        strSql.AppendLine("'611', ")
                        strSql.AppendLine("'614', ")
                        strSql.AppendLine("'617', ")
                        strSql.AppendLine("'61D', ")
                        strSql.AppendLine("'61F', ")
                        strSql.AppendLine("'61W', ")
                        strSql.AppendLine("'61X', ")
                        strSql.AppendLine("'61Y', ")
                        strSql.AppendLine("'61Z', ")
                        strSql.AppendLine("'630', ")
                        strSql.AppendLine("'631'")
                        strSql.AppendLine(") AND ")
                    Case KinKbn.NyuKesikomi
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        strSql.AppendLine("'630', ")
                        strSql.AppendLine("'631' ")
                        strSql.AppendLine(") AND ")
                    Case KinKbn.ZanUrikake
                        strSql.AppendLine(" DN.URIK_FUGO = " & 1 & " AND")        ' 売掛高符号 2007.07.03
                        strSql.AppendLine(" DN.GENKAKE_FL <> " & FKDef.genmGenKakeFl.Genkin & " AND ")   ' 現金回収分の消費税金額は含まない 2007.09.09
                    ' ZanNyukin excludes only 631, so the pre-period receipt total includes 630
                    ' and every other URIK_FUGO -1 kind.
                    Case KinKbn.ZanNyukin
                        strSql.AppendLine(" DN.URIK_FUGO = " & -1 & " AND ")        ' 売掛高符号 2007.07.03
                        strSql.AppendLine(" RTRIM(TUR.DENKU_CD) NOT IN (")
                        strSql.AppendLine("'631' ")
                        strSql.AppendLine(") AND ")
                End Select

                '期首算出処理
                '開始残金額の期首売上額は、期首売上額から整数期別範囲に属する売上額より期首を求めるが、
                '内容によっては前残の金額が反映されない場合があるので以下の条件を追加(2017.06.08)
                If i <= KinKbn.UriTotal OrElse i = KinKbn.ZanUrikake Then
                    '売掛関連
                    If i = KinKbn.ZanUrikake Then
                        ' The two Zan buckets sum slips before the period, dated after the balance
                        ' start date ST_URZN_YMD and before KikanFr; these feed the opening
                        ' balance. Every other bucket sums slips from KikanFr to KikanTo. Sales
                        ' buckets are dated by SyukeiHou_Uri and receipt buckets by SyukeiHou_Nyu,
                        ' using the header's DEN_YMD for DenYmd and SIME_YMD otherwise. For
                        ' example, with start date S and period P1 to P2, a sales slip dated after
                        ' S and before P1 counts in ZanUrikake, and one dated between P1 and P2
                        ' counts in its period bucket.
                        strSql.AppendLine(" TUR.DEN_YMD > ZAN.ST_URZN_YMD AND")
                        If m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd Then
                            strSql.AppendLine(" UNH.DEN_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND")
                        Else
                            strSql.AppendLine(" UNH.SIME_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
                        End If
                    Else
                        ' BETWEEN includes both ends, so a slip dated exactly KikanFr counts in
                        ' the period, not in the opening balance, which uses < KikanFr. The
                        ' start-date test uses the slip row's TUR.DEN_YMD while the period test
                        ' uses the header date, and slips dated on or before ST_URZN_YMD are left
                        ' out of every bucket.
                        strSql.AppendLine(" TUR.DEN_YMD > ZAN.ST_URZN_YMD AND")
                        If m_Joken.SyukeiHou_Uri = FKDef.genmSyukeiHou.DenYmd Then
                            strSql.AppendLine(" (UNH.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & _
                                                        "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
                        Else
                            strSql.AppendLine(" (UNH.SIME_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & _
                                                        "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
                        End If
                    End If
                ElseIf i = KinKbn.ZanNyukin Then
                    '入金関連
                    strSql.AppendLine(" TUR.DEN_YMD > ZAN.ST_URZN_YMD AND")
                    If m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd Then
                        strSql.AppendLine(" UNH.DEN_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND")
                    Else
                        strSql.AppendLine(" UNH.SIME_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
                    End If
                Else
                    '入金関連
                    strSql.AppendLine(" TUR.DEN_YMD > ZAN.ST_URZN_YMD AND")
                    If m_Joken.SyukeiHou_Nyu = FKDef.genmSyukeiHou.DenYmd Then
                        strSql.AppendLine(" (UNH.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & _
                                           "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
                    Else
                        strSql.AppendLine(" (UNH.SIME_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & _
                                           "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")
                    End If
                End If

                ' 会社コード
                strSql.Append(m_JokenSql)
                ' As in FncMakeWk1_ZanData, the company condition closes the trailing AND of
                ' m_JokenSql.
                strSql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

                'GROUP BY
                strSql.AppendLine("GROUP BY TUR.TOKSK_CD, TK.SEQSK_CD ")   '取引先コード
                '実行
                If gcnnMain.RunSql(strSql.ToString) <> 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(売上入金データ)"
                    Exit Function
                End If
            Next i

            FncMakeWk1_UriNyknData = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------
    '　機能：売掛900帳票１次ワークへ合計を書き込む
    '-------------------------------------------------------
    Private Function FncMakeWk1_TotalZan(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New System.Text.StringBuilder

        ' Computes totals and balances for every WLU30_URIKAKE_1 row of this TANID and KAISYA_CD
        ' in one UPDATE. Each row carries a single kind of amount, so its totals cover only that
        ' kind; the per-code figures come from FncMakeWk2_FromWk1 summing these per-row values.
        FncMakeWk1_TotalZan = -255
        Try
            PO_ErrMsg = ""

            strSql.Length = 0
            '売掛900帳票１次ワークの更新

            'UPDATE
            strSql.AppendLine("UPDATE WLU30_URIKAKE_1 SET ")
            ' URI_GOKEI adds URI_ZEI to the four sales parts. It is computed here, not taken from
            ' the GEN_URI_TOTAL column that the UriTotal bucket fills.
            strSql.AppendLine(" URI_GOKEI = URI_URIAGE + URI_HENPIN + URI_NEBIKI + URI_KEIHI + URI_ZEI, ")   '売上額計
            strSql.AppendLine(" NYK_GOKEI = NYK_GENKIN + NYK_KOGITTE + NYK_FURIKOMI + NYK_TESUURYOU + NYK_TEGATA + NYK_NEBIKI + NYK_SOUSAI + NYK_KESIKOMI, ")        '入金額計
            ' Opening balance is start balance plus pre-period sales plus pre-period receipts. For
            ' example, KAISI_ZAN 5000, ZENZAN_URI 2000 and ZENZAN_NYK -1500 give ZENZAN 5500.
            strSql.AppendLine(" ZENZAN = KAISI_ZAN + ZENZAN_URI + ZENZAN_NYK, ")

            ' The opening formula is repeated inline because in SQL Server every SET expression
            ' sees the row as it was before the UPDATE, not the new ZENZAN. Receipts are added
            ' rather than subtracted, so they lower the balance only when stored with a negative
            ' sign. Continuing the example, sales of 1000 plus tax 100 and receipts of -800 give
            ' KONZAN 5800.
            strSql.AppendLine(" KONZAN = (KAISI_ZAN + ZENZAN_URI + ZENZAN_NYK) + (URI_URIAGE + URI_HENPIN + URI_NEBIKI + URI_KEIHI + URI_ZEI) + (NYK_GENKIN + NYK_KOGITTE + NYK_FURIKOMI + NYK_TESUURYOU + NYK_TEGATA + NYK_NEBIKI + NYK_SOUSAI + NYK_KESIKOMI) ")

            'WHERE
            strSql.AppendLine("WHERE")
            strSql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

            '実行
            If gcnnMain.RunSql(strSql.ToString) <> 0 Then
                PO_ErrMsg = "売掛1次ワークの更新に失敗しました。(合計、残高)"
                Exit Function
            End If

            FncMakeWk1_TotalZan = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：会社計行、グループ計行を挿入する
    '　引数：　　　　　　　　　　　  PI_IsKaisyaKei      [In] 会社計かどうか（FALSEの場合、グループ計）
    '　　　：　　　　　　　　　　　  PI_InsertIdx        [In] 挿入行インデックス
    '　　　：　　　　　　　　　　　  PO_dt               [In] データテーブル
    '　　　：　　　　　　　　　   　O PO_ErrMsg         [Out] エラーメッセージ
    '　戻値：  0=正常, -255=エラー
    '　説明：           (PO_dtは参照渡しのため値はコールする側に反映されている)
    '-------------------------------------------------------------------------------
    Private Function FncAddGokeiRow(PI_IsKaisyaKei As Boolean,
                                        PI_InsertIdx As Integer,
                              ByRef PO_dt As DataTable,
                              ByRef PO_ErrMsg As String) As Integer
        Dim dr As DataRow

        ' Builds one total row from m_keiKaisya when PI_IsKaisyaKei is True, otherwise from
        ' m_keiGroup, and inserts it at PI_InsertIdx, shifting later rows down; an index equal to
        ' Rows.Count appends. The sums must still be intact when this runs, and GetData resets the
        ' group sums only after it returns.
        FncAddGokeiRow = -255

        Try
            ' NewRow uses the table's schema, so every column set below must exist in the result
            ' of SubMakeSql_GetToksk for the current DenkuSyosai value. Otherwise the assignment
            ' throws and -255 is returned.
            dr = PO_dt.NewRow
            If PI_IsKaisyaKei = True Then
                '会社計行を追加
                With m_keiKaisya
                    ' SORT_KEY1 and SORT_KEY2 of 10/10 mark the company total, against 0/1 for a
                    ' group subtotal and 0/0 for data rows.
                    dr.Item("SORT_KEY1") = 10
                    dr.Item("SORT_KEY2") = 10
                    dr.Item("GROUP_CD") = ""
                    dr.Item("GROUP_RM") = ""
                    ' The company row uses a full-width space for codes and kana name where the
                    ' group row uses empty strings. Its label wraps gstrKaiRyk in the same
                    ' asterisk and 計 pattern as the group label.
                    dr.Item("TOKSK_CD") = "　"
                    dr.Item("SEQSK_CD") = "　"
                    dr.Item("TOKSK_RM") = "＊　" & gstrKaiRyk & "計　＊"
                    dr.Item("TOKSK_KM") = "　"
                    dr.Item("ZEN_ZAN") = .ZEN_ZAN
                    dr.Item("KON_ZAN") = .KON_ZAN
                    If m_Joken.DenkuSyosai = False Then
                        dr.Item("URI_NUKI") = .URI_NUKI
                        dr.Item("URI_ZEI") = .URI_ZEI
                        dr.Item("URI_GOKEI") = .URI_GOKEI
                        dr.Item("NYK_GENYOKIN") = .NYK_GENYOKIN
                        dr.Item("NYK_TEGATA") = .NYK_TEGATA
                        dr.Item("NYK_NEBIKI") = .NYK_NEBIKI
                        dr.Item("NYK_SOUSAI") = .NYK_SOUSAI
                        dr.Item("NYK_KESIKOMI") = .NYK_KESIKOMI
                        dr.Item("NYK_GOKEI") = .NYK_GOKEI
                    Else
                        dr.Item("URI_URIAGE") = .URI_URIAGE
                        dr.Item("URI_HENPIN") = .URI_HENPIN
                        dr.Item("URI_NEBIKI") = .URI_NEBIKI
                        dr.Item("URI_KEIHI") = .URI_KEIHI
                        dr.Item("URI_ZEI") = .URI_ZEI
                        dr.Item("URI_GOKEI") = .URI_GOKEI
                        dr.Item("NYK_GENKIN") = .NYK_GENKIN
                        dr.Item("NYK_KOGITTE") = .NYK_KOGITTE
                        dr.Item("NYK_FURIKOMI") = .NYK_FURIKOMI
                        dr.Item("NYK_TESUURYOU") = .NYK_TESUURYOU
                        dr.Item("NYK_TEGATA") = .NYK_TEGATA
                        dr.Item("NYK_NEBIKI") = .NYK_NEBIKI
                        dr.Item("NYK_SOUSAI") = .NYK_SOUSAI
                        dr.Item("NYK_KESIKOMI") = .NYK_KESIKOMI
                        dr.Item("NYK_GOKEI") = .NYK_GOKEI
                    End If
                End With
            Else
                'グループ計行を挿入
                With m_keiGroup
                    dr.Item("SORT_KEY1") = 0
                    dr.Item("SORT_KEY2") = 1
                    dr.Item("GROUP_CD") = .GROUP_CD
                    dr.Item("GROUP_RM") = .GROUP_RM
                    dr.Item("TOKSK_CD") = ""
                    dr.Item("SEQSK_CD") = ""
                    ' The label uses the group name the sums took from their last row, which
                    ' belongs to the group this subtotal closes.
                    dr.Item("TOKSK_RM") = "＊　" & .GROUP_RM & "計　＊"
                    dr.Item("TOKSK_KM") = ""
                    dr.Item("ZEN_ZAN") = .ZEN_ZAN
                    dr.Item("KON_ZAN") = .KON_ZAN
                    If m_Joken.DenkuSyosai = False Then
                        dr.Item("URI_NUKI") = .URI_NUKI
                        dr.Item("URI_ZEI") = .URI_ZEI
                        dr.Item("URI_GOKEI") = .URI_GOKEI
                        dr.Item("NYK_GENYOKIN") = .NYK_GENYOKIN
                        dr.Item("NYK_TEGATA") = .NYK_TEGATA
                        dr.Item("NYK_NEBIKI") = .NYK_NEBIKI
                        dr.Item("NYK_SOUSAI") = .NYK_SOUSAI
                        dr.Item("NYK_KESIKOMI") = .NYK_KESIKOMI
                        dr.Item("NYK_GOKEI") = .NYK_GOKEI
                    Else
                        dr.Item("URI_URIAGE") = .URI_URIAGE
                        dr.Item("URI_HENPIN") = .URI_HENPIN
                        dr.Item("URI_NEBIKI") = .URI_NEBIKI
                        dr.Item("URI_KEIHI") = .URI_KEIHI
                        dr.Item("URI_ZEI") = .URI_ZEI
                        dr.Item("URI_GOKEI") = .URI_GOKEI
                        dr.Item("NYK_GENKIN") = .NYK_GENKIN
                        dr.Item("NYK_KOGITTE") = .NYK_KOGITTE
                        dr.Item("NYK_FURIKOMI") = .NYK_FURIKOMI
                        dr.Item("NYK_TESUURYOU") = .NYK_TESUURYOU
                        dr.Item("NYK_TEGATA") = .NYK_TEGATA
                        dr.Item("NYK_NEBIKI") = .NYK_NEBIKI
                        dr.Item("NYK_SOUSAI") = .NYK_SOUSAI
                        dr.Item("NYK_KESIKOMI") = .NYK_KESIKOMI
                        dr.Item("NYK_GOKEI") = .NYK_GOKEI
                    End If
                End With
            End If

            ' InsertAt changes the DataTable object itself, so GetData sees the new row and the
            ' shifted indexes as soon as this returns.
            PO_dt.Rows.InsertAt(dr, PI_InsertIdx)

            FncAddGokeiRow = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod().ReflectedType().ToString() & ControlChars.CrLf & st.GetMethod().Name
        End Try

    End Function
End Module
