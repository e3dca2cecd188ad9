' Builds billing-destination totals and invoice detail tables for the closing date held in
' gusrFK26_Joken. FK26_GetData_Seqsk fills a per-terminal work table of billing-destination codes
' with the SQL from SubMakeSQL_InsertWk. It then runs five aggregate queries against that table
' into m_ds, merges them on SEQSK_CD, derives balance columns and leaves the result in
' gdtFK26_Seqsk. FK26_GetData_Meisai loads sales, payment, tax and idle-period tables for given
' codes into m_dsFK26_Seqsyo, replacing earlier copies. MakeHinKasiList then tallies item
' quantities from sorted sales rows and reads back the SeqUriage table. Callers must fill
' gusrFK26_Joken, including PgId and SimeYmd, before calling any of them.
Imports System.Text

Public Module MDL_FK26_SEIQ

    Public Const C_JYU_NO As String = "9999999999"      'システム的にありえない受注番号

    Public Const C_JYU_LINE_NO As Integer = 999         'システム的にありえない受注行番号

    ''' <summary>
    ''' Result table of FK26_GetData_Seqsk, rebuilt on every call. When the work-table insert finds
    ''' no rows it becomes a new DataTable with no columns, so readers must check the row count
    ''' before touching columns. Otherwise it holds one row per billing destination that survives
    ''' the exclusion filters, in the order chosen by gusrFK26_Joken.Sort.
    ''' </summary>
    Public gdtFK26_Seqsk As DataTable               ' 請求 出力用請求集計データテーブル

    ''' <summary>
    ''' Shared search conditions read by FK26_GetData_Seqsk, every SubMakeSQL_* builder and the
    ''' invoice loaders. They hold no snapshot of their own, so changing a field between calls
    ''' changes the SQL of the next call.
    ''' </summary>
    Public gusrFK26_Joken As Fk26Joken                  ' 請求検索条件 請求 出力用検索条件

    ''' <summary>
    ''' Work table name chosen from PgId inside FK26_GetData_Seqsk and spliced into every
    ''' SubMakeSQL_* builder. The builders therefore use whatever name the last FK26_GetData_Seqsk
    ''' call set.
    ''' </summary>
    Private m_wkTblNm As String                         ' ワークテーブル名

    ''' <summary>
    ''' Holds the Zenkai, Nyukin, Tyosei, Uri and UriMaisu tables of one FK26_GetData_Seqsk run. It
    ''' is disposed and recreated at the start of each run, so these tables never accumulate across
    ''' calls.
    ''' </summary>
    Private m_ds As New DataSet                         ' 請求集計用データセット

    ''' <summary>
    ''' Holds the invoice tables SeqUriage or SeqUriage_SY, SeqNyukin, SeqZei and IdleKikan. Each
    ''' loader removes only its own table before refilling it. MakeHinKasiList reads SeqUriage from
    ''' here and writes DougetuIkkatuHenk flags back into it.
    ''' </summary>
    Public m_dsFK26_Seqsyo As New DataSet               ' 請求 請求書印刷用データセット


    ''' <summary>
    ''' 出力用請求集計データテーブル 検索条件
    ''' </summary>
    Public Structure Fk26Joken
        ''' <summary>
        ''' Selects the work table in FK26_GetData_Seqsk: LU11, LU14, DL18 and C30 each map to one
        ''' table. LU14 additionally gets a SIME_YMD column filled with SimeYmd.
        ''' </summary>
        Public PgId As String
        ''' <summary>
        ''' The shown SQL builders filter on genmSimeType.Tuki directly and do not read this field.
        ''' </summary>
        Public SimeType As FKDef.genmSimeType               '締め 月・随時 (常に0月を指定します)
        ''' <summary>
        ''' Every builder passes this through Com06_DDto99 and compares the result as a string.
        ''' SubMakeSQL_InsertWk also cuts it at index 4 and index 6, so the converted value needs at
        ''' least eight characters.
        ''' </summary>
        Public SimeYmd As String                            '締め日 YYYYMMDD で格納してください。
        ''' <summary>
        ''' Yet adds M32.SEIQ_FL = 0 and Already adds M32.SEIQ_FL = 1 to the work-table insert; All
        ''' adds no condition.
        ''' </summary>
        Public HakkoKbn As enmFk26HakkoKbn                  '発効区分
        ''' <summary>
        ''' SeqskCd orders the result by SEQSK_CD; any other value orders by SEQSK_KM and then
        ''' SEQSK_CD.
        ''' </summary>
        Public Sort As enmFk26Sort                          '出力順
        ''' <summary>
        ''' When True, SubMakeSQL_InsertWk inner-joins LU10_SEIQ on the customer code, so only
        ''' destinations with an LU10_SEIQ row reach the work table.
        ''' </summary>
        Public onlyPreSime As Boolean                       '前締日が締め日当日のときの売上がある得意先のみ対象にする時 True
        ''' <summary>
        ''' When True, destinations whose WR_USER_NAME is empty or '9' are dropped, both in the
        ''' work-table insert and in the sales, tax and payment invoice queries.
        ''' </summary>
        Public WRRenkeiOnly As Boolean                      'WR連係した得意先 True
        ''' <summary>
        ''' When True, KONZAN is URI_KIN alone; otherwise it is KURIKOSI plus URI_KIN. The Jogai
        ''' filters that test KONZAN see whichever value was chosen.
        ''' </summary>
        Public gokeiUriOnly As Boolean                      '合計金額は売上額だけにする時 True
        ''' <summary>
        ''' When False, the work-table insert keeps only customers with M32.SEK_PRN_FL &lt;&gt; 0.
        ''' </summary>
        Public FuyoFukumu As Boolean                        '付帯を請求書に表示する時 True
        ''' <summary>
        ''' A non-empty value adds an equality test on M32.NYUKIN_GRP_KBN, passed through
        ''' Com06_ForSql.
        ''' </summary>
        Public NyukinGrpKbn As String
        ''' <summary>
        ''' SeqskCdFr and SeqskCdTo are inclusive string bounds on M32.TOKSK_CD. Either one may be
        ''' left empty to leave that side open.
        ''' </summary>
        Public SeqskCdFr As String                          '請求先CD FROM
        Public SeqskCdTo As String                          '請求先CD TO
        Public TokskBnrCd As String                         '得意先分類コード
        Public TanCd As String                              '担当者コード
        Public TokskKbn1 As String                          '得意先区分 1
        Public TokskKbn2 As String                          '得意先区分 2
        Public TokskKbn3 As String                          '得意先区分 3
        Public TokskKbn4 As String                          '得意先区分 4
        Public TokskKbn5 As String                          '得意先区分 5
        ''' <summary>
        ''' Kakutei keeps customers whose SEIQ_KAKUTEI_YMD is on or after the converted closing
        ''' date. Mikakutei keeps those before it, and All adds no test.
        ''' </summary>
        Public SeqKakutei As enmSeqKakutei                  '請求確定区分
        Public JigyouCd As String                           '事業所CD
        ''' <summary>
        ''' Applied in memory after KONZAN is computed; see enmFk26Jogai for what each value
        ''' removes.
        ''' </summary>
        Public Jogai As enmFk26Jogai
        ''' <summary>
        ''' When False, the sales-detail query drops continuing lines (KEIZOKU_FL = 1) of item kinds
        ''' Rent_Ikkatu or Rent_HigimeIkkatu that have an empty HENK_YMD.
        ''' </summary>
        Public injiIkkatuKeizoku As Boolean                 '印字設定(前締の1括売上 未返却を印字)
        ''' <summary>
        ''' When False, the same kinds of continuing lines are dropped when HENK_YMD is filled. With
        ''' both switches False, no such continuing line reaches SeqUriage.
        ''' </summary>
        Public injiIkkatuHenkyaku As Boolean                '印字設定(前締の1括売上 返却済を印字)
        ''' <summary>初期化処理</summary>
        Public Sub Initialize()
            PgId = ""
            SimeType = FKDef.genmSimeType.Tuki
            SimeYmd = ""
            HakkoKbn = enmFk26HakkoKbn.All
            Sort = enmFk26Sort.SeqskCd
            onlyPreSime = False
            WRRenkeiOnly = False
            gokeiUriOnly = False
            FuyoFukumu = False
            NyukinGrpKbn = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            TokskBnrCd = ""
            TanCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            SeqKakutei = enmSeqKakutei.All
            JigyouCd = ""
            Jogai = enmFk26Jogai.None
            injiIkkatuKeizoku = False
            injiIkkatuHenkyaku = False
        End Sub
    End Structure

    ''' <summary>
    ''' 品種かし情報
    ''' </summary>
    Public Structure typFk26HinKasiInfo
        ''' <summary>
        ''' One entry per run of consecutive detail rows sharing HIN_SUM_KEY, filled by
        ''' MakeHinKasiList. HinSumKey is that key trimmed, and HinNm is the trimmed item name with
        ''' KIKAKU in parentheses when KIKAKU is present.
        ''' </summary>
        Public HinSumKey As String
        Public HinNm As String
        ''' <summary>
        ''' Quantity of continuing lines whose opening line, with the same JDATA_NO and JMEI_SEQ and
        ''' KEIZOKU_FL = 0, is not in SeqUriage.
        ''' </summary>
        Public zenZanSur As Decimal
        ''' <summary>
        ''' Quantity of lines with KEIZOKU_FL = 0.
        ''' </summary>
        Public kasiSur As Decimal
        ''' <summary>
        ''' Quantity of lines with a return date, plus returned lines found through the same
        ''' SYUKKA_DATA_NO for rotation or fixed items.
        ''' </summary>
        Public henkSur As Decimal
        ''' <summary>
        ''' Quantity of unreturned lines whose SIME_YMD still equals SIME_YMD_INIT, minus returned
        ''' quantities found through SYUKKA_DATA_NO. Because of that subtraction it can end up lower
        ''' than the quantity added.
        ''' </summary>
        Public konZanSur As Decimal
        ''' <summary>初期化処理</summary>
        Public Sub Initialize()
            HinSumKey = ""
            HinNm = ""
            zenZanSur = 0
            kasiSur = 0
            henkSur = 0
            konZanSur = 0
        End Sub
    End Structure

    ''' <summary>発効区分</summary>
    Public Enum enmFk26HakkoKbn
        ''' <summary>
        ''' Only Yet and Already change the SQL, mapping to M32.SEIQ_FL 0 and 1.
        ''' </summary>
        All = 0
        Yet = 1
        Already = 2
    End Enum
    ''' <summary>得意先 出力順</summary>
    Public Enum enmFk26Sort
        ''' <summary>
        ''' Any value other than SeqskCd falls into the name-then-code ordering in
        ''' FK26_GetData_Seqsk.
        ''' </summary>
        SeqskCd = 0             '請求先コード
        SeqskKm = 1             '請求先か名
    End Enum
    ''' <summary>除外</summary>
    Public Enum enmFk26Jogai
        ''' <summary>
        ''' The checks use URI_KIN, NYU_KIN and KONZAN after the NULL-to-zero step, so a destination
        ''' with no rows in a query counts as 0 for that amount.
        ''' </summary>
        None = 0                '除外しない
        Seq_Zero = 1            '次回締めの請求額 = 0は除く
        Uri_Zero = 2            '売上額 = 0は除く
        Uri_Seq_Zero = 3        '売上額 = 0 AND 次回請求額 = 0 の請求先は除く
        Uri_Nyk_Seq_Zero = 4    '売上額 = 0 AND 入金額 = 0 AND 次回請求額 = 0の請求先は除く
    End Enum
    ''' <summary>
    ''' Kakutei and Mikakutei compare M32.SEIQ_KAKUTEI_YMD with the converted closing date; All adds
    ''' no condition.
    ''' </summary>
    Public Enum enmSeqKakutei
        All = 0
        Kakutei = 1
        Mikakutei = 2
    End Enum

#Region "'【請求検索処理】出力用請求集計データテーブル"

    '//========================================================================
    '//  処 理 名 : 出力用請求集計データテーブル
    '//
    '//  関 数 名 : FK26_GetData_Seqsk
    '//
    '//------------------------------------------------------------------------
    '//  機能説明 : 検索処理を内包
    '//
    '//  【引 数】：
    '///                 (I ) gusrFK26_Joken : 検索条件
    '//                  (O ) PO_ErrMsg   : エラー内容返却
    '//
    '//  【戻り値】：  0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function FK26_GetData_Seqsk(ByRef PO_ErrMsg As String) As Integer

        Dim strSql As String

        Dim intRtn As Integer

        Dim intROW_CNT As Integer

        Dim intLoop As Integer

        ' Starts at -255, so every Exit Try and every caught exception returns -255 with PO_ErrMsg
        ' set. The shown code returns only 0 or -255, and 0 also covers the case with no rows.
        FK26_GetData_Seqsk = -255

        Try

            PO_ErrMsg = ""

            strSql = ""

            ' データセットをクリア
            If Not m_ds Is Nothing Then
                ' Disposing and recreating the DataSet ensures each ExecuteAdapter below fills a
                ' new table of that name rather than adding to rows from an earlier run.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            m_ds.Tables.Clear()

            ' Each PgId has its own work table; the builders called below splice in m_wkTblNm. Any
            ' other PgId leaves the name set by an earlier call.
            Select Case gusrFK26_Joken.PgId
                Case "LU11"
                    m_wkTblNm = "WLU11_SEIQ_ITIRAN"
                Case "LU14"
                    m_wkTblNm = "WLU14_SEIQ_SUII"
                Case "DL18"
                    m_wkTblNm = "WDL18_SEIQ"
                Case "C30"
                    m_wkTblNm = "WC30_DATA_DEL_SEIQ"
            End Select

            ' ワークをクリアする
            intROW_CNT = 0

            ' Deletes only this terminal's and company's rows, so other terminals sharing the work
            ' table keep theirs. The affected-row count is not used.
            intRtn = gcnnMain.RunSql("DELETE FROM " & m_wkTblNm & " " & _
                                     "WHERE " & _
                                     "TANID = '" & gstrTanmatu & "' AND " & _
                                     "KAISYA_CD = '" & gstrKaiCd & "' ", intROW_CNT)

            If intRtn < 0 Then
                PO_ErrMsg = "ワークのクリアに失敗しました"
                Exit Try
            End If

            ' ワークに登録する
            intROW_CNT = 0

            ' The insert fills the work table with one row per billing destination, plus its
            ' previous closing date and balance. Every later query joins back to it by TANID and
            ' KAISYA_CD.
            strSql = SubMakeSQL_InsertWk()

            intRtn = gcnnMain.RunSql(strSql, intROW_CNT)

            If intRtn < 0 Then
                PO_ErrMsg = "ワークの更新に失敗しました"
                Exit Try
            End If

            ' No qualifying destination: the result is an empty table and 0, not an error code.
            If intROW_CNT = 0 Then
                gdtFK26_Seqsk = New DataTable
                Return 0
            End If

            ' 前残データ

            strSql = SubMakeSQL_SeiqRui_Zenkai()

            ' Zenkai is the base table. It has one row per work-table row with master data, so it
            ' is the only query that cannot lose destinations. In the other four queries the WHERE
            ' tests on RUI columns drop destinations with no matching R12 rows, so those
            ' destinations are absent from them.
            intRtn = gcnnMain.ExecuteAdapter(strSql, m_ds, "Zenkai")

            If intRtn < 0 Then
                PO_ErrMsg = "前残の取得に失敗しました"
                Exit Try
            End If

            ' 入金額データ

            strSql = SubMakeSQL_SeiqRui_Nyukin()

            ' NYU_KIN is the negated sum of ZEIOFF + ZEI for DEN_BNR_CD '6' rows dated on the
            ' closing date.
            intRtn = gcnnMain.ExecuteAdapter(strSql, m_ds, "Nyukin")

            If intRtn < 0 Then
                PO_ErrMsg = "今回入金額の取得に失敗しました"
                Exit Try
            End If

            ' 入金調整額データ

            strSql = SubMakeSQL_SeiqRui_Nyukin_Tyosei()

            ' NYU_TYOSEI covers the DENKU_CD codes listed in SubMakeSQL_SeiqRui_Nyukin_Tyosei; no
            ' GENKAKE_FL test is applied there.
            intRtn = gcnnMain.ExecuteAdapter(strSql, m_ds, "Tyosei")

            If intRtn < 0 Then
                PO_ErrMsg = "入金調整額の取得に失敗しました"
                Exit Try
            End If

            ' 売上額データ

            strSql = SubMakeSQL_SeiqRui_Uri()

            ' URI_KIN already includes IKKATUZEI. IKKATUZEI is also returned on its own column.
            intRtn = gcnnMain.ExecuteAdapter(strSql, m_ds, "Uri")

            If intRtn < 0 Then
                PO_ErrMsg = "今回売上額の取得に失敗しました"
                Exit Try
            End If

            ' 売上伝票枚数データ

            strSql = SubMakeSQL_SeiqRui_UriMaisu()

            ' URI_MAISU counts distinct DATA_NO values, not lines.
            intRtn = gcnnMain.ExecuteAdapter(strSql, m_ds, "UriMaisu")

            If intRtn < 0 Then
                PO_ErrMsg = "売上伝票枚数の取得に失敗しました"
                Exit Try
            End If

            ' データマージ
            m_ds.Tables("Zenkai").CaseSensitive = True
            Dim cols(0) As DataColumn       ' 主キー格納用
            With m_ds.Tables("Zenkai")

                ' 主キー
                cols(0) = .Columns("SEQSK_CD")
                ' With SEQSK_CD as the primary key, Merge matches incoming rows to existing ones
                ' and adds the new columns (NYU_KIN and so on) to them. Without the key, each
                ' merged row would be appended as a separate row.
                .PrimaryKey = cols
                ' マージ
                .Merge(m_ds.Tables("Nyukin"))
                .Merge(m_ds.Tables("Tyosei"))
                .Merge(m_ds.Tables("Uri"))
                .Merge(m_ds.Tables("UriMaisu"))

                ' NULLを0に置き換えます
                For intLoop = 0 To .Rows.Count - 1
                    If IsDBNull(.Rows(intLoop).Item("NYU_KIN")) Then .Rows(intLoop).Item("NYU_KIN") = 0
                    If IsDBNull(.Rows(intLoop).Item("NYU_TYOSEI")) Then .Rows(intLoop).Item("NYU_TYOSEI") = 0
                    If IsDBNull(.Rows(intLoop).Item("URI_KIN")) Then .Rows(intLoop).Item("URI_KIN") = 0
                    If IsDBNull(.Rows(intLoop).Item("IKKATUZEI")) Then .Rows(intLoop).Item("IKKATUZEI") = 0
                    If IsDBNull(.Rows(intLoop).Item("URI_MAISU")) Then .Rows(intLoop).Item("URI_MAISU") = 0
                Next

            End With

            ' 締め日列を追加する
            If gusrFK26_Joken.PgId = "LU14" Then
                m_ds.Tables("Zenkai").Columns.Add("SIME_YMD", GetType(String))
            End If
            ' The derived columns are added before Clone, so gdtFK26_Seqsk gets them in its
            ' schema. They are filled on the m_ds rows and copied across by ImportRow.
            m_ds.Tables("Zenkai").Columns.Add("ZENZAN", GetType(Decimal))    '18.08.05 INS
            m_ds.Tables("Zenkai").Columns.Add("KURIKOSI", GetType(Decimal))
            m_ds.Tables("Zenkai").Columns.Add("KONZAN", GetType(Decimal))

            ' Clone copies the schema, including the SEQSK_CD primary key, but no rows.
            gdtFK26_Seqsk = m_ds.Tables("Zenkai").Clone
            gdtFK26_Seqsk.TableName = "Seqsk"

            ' インポート（不要なデータは除外しない）

            Dim rowsExport() As DataRow = Nothing

            ' An empty filter returns every row. The sort string fixes the order in which rows are
            ' imported, and therefore the output order.
            Select Case gusrFK26_Joken.Sort
                Case enmFk26Sort.SeqskCd
                    rowsExport = m_ds.Tables("Zenkai").Select("", "SEQSK_CD ASC ")
                Case Else
                    rowsExport = m_ds.Tables("Zenkai").Select("", "SEQSK_KM ASC, SEQSK_CD ASC ")
            End Select

            For intLoop = 0 To rowsExport.Length - 1
                '締め日列を設定する
                If gusrFK26_Joken.PgId = "LU14" Then
                    rowsExport(intLoop).Item("SIME_YMD") = gusrFK26_Joken.SimeYmd
                End If
                ' ZENZAN is ST_SEZN_KIN + ZENKAI, and KURIKOSI is ZENZAN - NYU_KIN. Example:
                ' ST_SEZN_KIN 10000, ZENKAI 2000, NYU_KIN 5000 and URI_KIN 3000 give ZENZAN 12000,
                ' KURIKOSI 7000 and KONZAN 10000, or KONZAN 3000 when gokeiUriOnly is set.
                ' NYU_TYOSEI takes no part in these sums.
                rowsExport(intLoop).Item("ZENZAN") = CDec(rowsExport(intLoop).Item("ST_SEZN_KIN")) + CDec(rowsExport(intLoop).Item("ZENKAI"))
                rowsExport(intLoop).Item("KURIKOSI") = CDec(rowsExport(intLoop).Item("ST_SEZN_KIN")) + CDec(rowsExport(intLoop).Item("ZENKAI")) - CDec(rowsExport(intLoop).Item("NYU_KIN"))
                If gusrFK26_Joken.gokeiUriOnly = True Then
                    rowsExport(intLoop).Item("KONZAN") = CDec(rowsExport(intLoop).Item("URI_KIN"))
                Else
                    rowsExport(intLoop).Item("KONZAN") = CDec(rowsExport(intLoop).Item("KURIKOSI")) + CDec(rowsExport(intLoop).Item("URI_KIN"))
                End If
                gdtFK26_Seqsk.ImportRow(rowsExport(intLoop))
            Next

            ' 不要なデータを除外する

            If gusrFK26_Joken.Jogai <> enmFk26Jogai.None Then
                ' Walks backwards so that RemoveAt does not shift the indexes still to be visited.
                For intLoop = gdtFK26_Seqsk.Rows.Count - 1 To 0 Step -1
                    With gdtFK26_Seqsk.Rows(intLoop)
                        ' Only one Jogai case runs per row. Example: Uri_Seq_Zero drops a row with
                        ' URI_KIN 0 and KONZAN 0, but keeps one with URI_KIN 0 and KONZAN 500.
                        Select Case gusrFK26_Joken.Jogai

                            Case enmFk26Jogai.Uri_Nyk_Seq_Zero
                                ' 売上額 = 0 AND 入金額 = 0 AND 次回請求額 = 0の請求先は除く
                                If CDec(.Item("URI_KIN")) = 0 AndAlso _
                                   CDec(.Item("NYU_KIN")) = 0 AndAlso _
                                   CDec(.Item("KONZAN")) = 0 Then
                                    gdtFK26_Seqsk.Rows.RemoveAt(intLoop)
                                End If
                            Case enmFk26Jogai.Uri_Seq_Zero
                                ' 売上額 = 0 AND 次回請求額 = 0 の請求先は除く
                                If CDec(.Item("URI_KIN")) = 0 AndAlso _
                                   CDec(.Item("KONZAN")) = 0 Then
                                    gdtFK26_Seqsk.Rows.RemoveAt(intLoop)
                                End If
                            Case enmFk26Jogai.Uri_Zero
                                ' 売上額 = 0 は除く
                                If CDec(.Item("URI_KIN")) = 0 Then
                                    gdtFK26_Seqsk.Rows.RemoveAt(intLoop)
                                End If
                            Case enmFk26Jogai.Seq_Zero
                                ' 次回請求金額 = 0 は除く
                                If CDec(.Item("KONZAN")) = 0 Then
                                    gdtFK26_Seqsk.Rows.RemoveAt(intLoop)
                                End If

                        End Select
                    End With
                Next
            End If

            ' 請求不要対象は除外する

            For intLoop = gdtFK26_Seqsk.Rows.Count - 1 To 0 Step -1
                ' Runs whatever Jogai is. Rows whose SIYO_KBN converts to 0 are removed; CDec
                ' before CInt accepts any numeric column type.
                If CInt(CDec(gdtFK26_Seqsk.Rows(intLoop).Item("SIYO_KBN"))) = 0 Then
                    '０以外は出力
                    gdtFK26_Seqsk.Rows.RemoveAt(intLoop)
                End If
            Next

            ' 請求先毎の入金をまとめる

            For intLoop = gdtFK26_Seqsk.Rows.Count - 1 To 1 Step -1
                With gdtFK26_Seqsk
                    Dim drSrc As DataRow = .Rows(intLoop)
                    Dim drDst As DataRow = .Rows(intLoop - 1)
                    If CStr(drSrc.Item("SEQSK_CD")) = CStr(drDst.Item("SEQSK_CD")) Then
                        ' 請求先が一緒なら入金情報は足し算してくっつける
                        drDst.Item("NYU_KIN") = CDec(drDst.Item("NYU_KIN")) + CDec(drSrc.Item("NYU_KIN"))
                        drDst.Item("NYU_TYOSEI") = CDec(drDst.Item("NYU_TYOSEI")) + CDec(drSrc.Item("NYU_TYOSEI"))
                        drDst.Item("URI_KIN") = CDec(drDst.Item("URI_KIN")) + CDec(drSrc.Item("URI_KIN"))
                        drDst.Item("IKKATUZEI") = CDec(drDst.Item("IKKATUZEI")) + CDec(drSrc.Item("IKKATUZEI"))
                        drDst.Item("URI_MAISU") = CDec(drDst.Item("URI_MAISU")) + CDec(drSrc.Item("URI_MAISU"))
                        drDst.Item("ZENZAN") = CDec(drDst.Item("ZENZAN")) + CDec(drSrc.Item("ZENZAN"))
                        drDst.Item("KURIKOSI") = CDec(drDst.Item("KURIKOSI")) + CDec(drSrc.Item("KURIKOSI"))
                        drDst.Item("KONZAN") = CDec(drDst.Item("KONZAN")) + CDec(drSrc.Item("KONZAN"))
                        .Rows.RemoveAt(intLoop)
                    End If
                End With
            Next
            Return 0

        Catch oExcept As Exception

            ' Builds the error text from the exception message plus the declaring type and name of
            ' the current method. The function still returns -255.
            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name
        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 出力用請求集計データテーブル FK26_GetData_Seqsk に使用する検索条件
    '//
    '//  関 数 名 : SubMakeSQL_InsertWk
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：○取得SQL文字列
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function SubMakeSQL_InsertWk() As String

        Dim strSQL As New StringBuilder

        Dim i_DDtoInt_Sime As Integer           ' 締め日(日)

        Dim str_MMDD_Sime As String             ' 締め日(月日)

        ' Both values come from the Com06_DDto99 result. From index 6 comes the day, compared as
        ' an integer with SIME_YMD1; from index 4 comes the month-day text, compared with
        ' CHUKET_MD and HONKET_MD. A result ending in 0131 gives 31 and "0131". A result shorter
        ' than seven characters makes Substring throw, which the caller's Try reports.
        i_DDtoInt_Sime = CInt(Com06_DDto99(gusrFK26_Joken.SimeYmd).Substring(6))
        str_MMDD_Sime = Com06_DDto99(gusrFK26_Joken.SimeYmd).Substring(4)

        With strSQL
            .Length = 0
            .AppendLine("INSERT INTO " & m_wkTblNm)
            .AppendLine(" (TANID, KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN) ")
            .AppendLine("SELECT ")
            .AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")
            ' 請求先CD、前請求締日、前請求額
            .AppendLine(" Z1.SEQSK_CD,  ")
            ' Without an M63 row the previous closing date becomes eight spaces and the balance 0.
            ' The later SEIQ_YMD > ST_SEZN_YMD tests then compare against those spaces.
            .AppendLine(" ISNULL(M63.ST_SEZN_YMD, SPACE(8)) AS ST_SEZN_YMD, ")
            .AppendLine(" ISNULL(M63.ST_SEZN_KIN, 0) AS ST_SEZN_KIN ")
            .AppendLine("FROM ")
            .AppendLine(" (")
            ' 売上伝票が存在する請求先CD(請求集約可の得意先も含む)
            .AppendLine("SELECT ")
            .AppendLine(" Z2.SEQSK_CD, ")
            .AppendLine(" SUM(Z2.DENPYO_CNT) AS DENPYO_CNT ")
            .AppendLine("FROM ")
            .AppendLine(" (")
            ' 売上伝票がない請求先
            .AppendLine(" (")
            .AppendLine("SELECT ")
            .AppendLine(" M32.SEQSK_CD, ")
            .AppendLine(" 0 AS DENPYO_CNT ")
            .AppendLine("FROM ")
            .AppendLine(" M32_TOKSK AS M32 ")
            .AppendLine("WHERE ")
            ' Requiring SEQSK_CD = TOKSK_CD keeps only customers that are their own billing
            ' destination in the no-slip branch.
            .AppendLine(" M32.SEQSK_CD = M32.TOKSK_CD AND ")                   ' 集約されてれば請求先が等しい
            .AppendLine(" M32.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")              ' ３．現掛区分は現掛(1)
            .AppendLine(" M32.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")              ' 締めタイプ
            ' A customer qualifies when any of its three closing settings matches the closing day
            ' or month-day.
            .AppendLine(" ((M32.SIME_YMD1 = " & i_DDtoInt_Sime & ") ")         ' 締め日１= 当月の請求締日
            .AppendLine(" OR (M32.CHUKET_MD = '" & str_MMDD_Sime & "')")       ' 月決め = 当月の請求締日
            .AppendLine(" OR (M32.HONKET_MD = '" & str_MMDD_Sime & "')) AND ") ' 本決め = 当月の請求締日
            .AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            .AppendLine(" )")
            .AppendLine(" UNION ALL ")
            .AppendLine(" (")
            ' 売上伝票がある請求先
            .AppendLine("SELECT ")
            .AppendLine(" R12.SEQSK_CD, ")
            .AppendLine(" COUNT(R12.DATA_NO) AS DENPYO_CNT ")
            .AppendLine("FROM ")
            .AppendLine(" R12_SEIQ AS R12 ")
            .AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            .AppendLine("  (R12.SEQSK_CD = M32.TOKSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "') ")
            .AppendLine("WHERE ")
            .AppendLine(" R12.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")                ' ５．計上済区分=計上済
            .AppendLine(" R12.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ") ' 締め日
            .AppendLine(" M32.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")              ' 締めタイプ
            .AppendLine(" R12.KAISYA_CD = '" & gstrKaiCd & "' ")
            .AppendLine("GROUP BY ")
            .AppendLine(" R12.KAISYA_CD, R12.SEQSK_CD ")                       ' 集約されてれば請求先が等しい
            .AppendLine(" )")
            .AppendLine(" ) AS Z2 ")
            .AppendLine("GROUP BY ")
            .AppendLine(" Z2.SEQSK_CD ")
            .AppendLine(" ) AS Z1 ")
            ' 得意先
            .AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            .AppendLine("  (M32.TOKSK_CD = Z1.SEQSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "') ")
            .AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            .AppendLine("  (M63.SEQSK_CD = Z1.SEQSK_CD AND M63.KAISYA_CD = '" & gstrKaiCd & "') ")
            ' This inner join removes destinations with no LU10_SEIQ row. Several LU10_SEIQ rows
            ' for one customer would repeat that destination in the insert.
            If gusrFK26_Joken.onlyPreSime = True Then
                .AppendLine(" INNER JOIN LU10_SEIQ AS LU10 ON ")
                .AppendLine("  (LU10.SEQSK_CD = M32.TOKSK_CD AND LU10.KAISYA_CD = '" & gstrKaiCd & "') ")
            End If
            .AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            .AppendLine("  (M20.JIGYOU_CD = M32.JIGYOU_CD AND M20.KAISYA_CD = '" & gstrKaiCd & "') ")
        End With

        ' Conditions are collected separately so that WHERE is written only when at least one is
        ' present. ReturnAnd puts AND in front of every condition except the first.
        Dim strWhere1 As New StringBuilder

        strWhere1.Length = 0

        With gusrFK26_Joken

            '--WHERE句（得意先）
            Select Case .HakkoKbn
                Case enmFk26HakkoKbn.Yet
                    ' SEIQ_FL is tested only for Yet or Already; All contributes nothing here.
                    strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.SEIQ_FL = 0 ")
                Case enmFk26HakkoKbn.Already
                    strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.SEIQ_FL = 1 ")
            End Select

            If .FuyoFukumu = False Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.SEK_PRN_FL <> 0 ")
            End If

            If .NyukinGrpKbn <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.NYUKIN_GRP_KBN = '" & Com06_ForSql(.NyukinGrpKbn, False) & "' ")
            End If

            If .WRRenkeiOnly = True Then
                ' Two separate conditions: WR_USER_NAME must be neither empty nor '9'.
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.WR_USER_NAME <> '' ")
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.WR_USER_NAME <> '9' ")
            End If

            If .SeqskCdFr <> "" Then
                ' Single quotes in the value are doubled so that the value stays inside its SQL
                ' string literal.
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_CD >= '" & .SeqskCdFr.Replace("'", "''") & "' ")
            End If

            If .SeqskCdTo <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_CD <= '" & .SeqskCdTo.Replace("'", "''") & "' ")
            End If

            If .TokskBnrCd <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_BNR_CD = '" & .TokskBnrCd.Replace("'", "''") & "' ")
            End If

            If .TanCd <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.EIG_TNT_CD = '" & .TanCd.Replace("'", "''") & "' ")
            End If

            If .TokskKbn1 <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_KBN1 = '" & .TokskKbn1.Replace("'", "''") & "' ")
            End If

            If .TokskKbn2 <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_KBN2 = '" & .TokskKbn2.Replace("'", "''") & "' ")
            End If

            If .TokskKbn3 <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_KBN3 = '" & .TokskKbn3.Replace("'", "''") & "' ")
            End If

            If .TokskKbn4 <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_KBN4 = '" & .TokskKbn4.Replace("'", "''") & "' ")
            End If

            If .TokskKbn5 <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.TOKSK_KBN5 = '" & .TokskKbn5.Replace("'", "''") & "' ")
            End If

            If .JigyouCd <> "" Then
                strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.JIGYOU_CD = '" & .JigyouCd.Replace("'", "''") & "' ")
            End If

            Select Case .SeqKakutei
                Case enmSeqKakutei.Kakutei
                    ' The comparison is on strings, so SEIQ_KAKUTEI_YMD must use the same
                    ' fixed-width date format as the Com06_DDto99 result.
                    strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.SEIQ_KAKUTEI_YMD >= '" & Com06_DDto99(.SimeYmd) & "' ")
                Case enmSeqKakutei.Mikakutei
                    strWhere1.AppendLine(ReturnAnd(strWhere1.ToString) & " M32.SEIQ_KAKUTEI_YMD < '" & Com06_DDto99(.SimeYmd) & "' ")
            End Select

            ' With no filter set, the insert covers every destination found in Z1.
            If strWhere1.Length <> 0 Then
                strSQL.AppendLine("WHERE " & strWhere1.ToString)
            End If

        End With

        With strSQL
            .AppendLine("ORDER BY ")
            .AppendLine(" Z1.SEQSK_CD ")
        End With

        SubMakeSQL_InsertWk = strSQL.ToString

    End Function

    ''' <summary>
    ''' Returns " AND " when the condition text built so far is non-empty, and "" for the first
    ''' condition. Example: with no conditions yet it returns "", and after " M32.SEIQ_FL = 0 " it
    ''' returns " AND ".
    ''' </summary>
    Public Function ReturnAnd(ByVal PI_Str As String) As String

        If PI_Str.Length = 0 Then
            ReturnAnd = ""
        Else
            ReturnAnd = " AND "
        End If

    End Function

    ''' <summary>
    ''' Turns a value in the form A','B into text for IN ('...'). It splits on the three-character
    ''' separator ',' , doubles any remaining single quote in each part, and rejoins the parts.
    ''' Example: the input O'K','X gives O''K','X, which callers wrap as ('O''K','X'). Nothing gives
    ''' "", so the IN list matches only an empty code.
    ''' </summary>
    Private Function ToSqlInList(ByVal PI_CSV As String) As String

        If PI_CSV Is Nothing Then Return ""

        Dim strItems() As String = PI_CSV.Split(New String() {"','"}, StringSplitOptions.None)

        For intIdx As Integer = 0 To strItems.Length - 1
            strItems(intIdx) = strItems(intIdx).Replace("'", "''")
        Next

        Return String.Join("','", strItems)

    End Function

    '/// <summary>
    '/// 前残必要部分の抽出
    '/// </summary>
    Public Function SubMakeSQL_SeiqRui_Zenkai() As String

        ' Returns one row per work-table row for this terminal, with billing-destination master
        ' columns plus staff, office and category names from LEFT JOINs, which default to ''.
        ' ZENKAI is 0 when the A1 subquery has no row for the destination. SIME_TIME is converted
        ' with style 121, the yyyy-mm-dd hh:mi:ss.mmm text form.
        Dim strSQL As New StringBuilder

        SubMakeSQL_SeiqRui_Zenkai = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK2.SEQSK_CD, ")
        strSQL.AppendLine(" SQ.TOKSK_KM AS SEQSK_KM, ")
        strSQL.AppendLine(" SQ.TOKSK_RM AS TOKSK_RM, ")
        strSQL.AppendLine(" IsNull(A1.ZENKAI, 0) AS ZENKAI, ")
        strSQL.AppendLine(" WK2.ST_SEZN_YMD, ")
        strSQL.AppendLine(" WK2.ST_SEZN_KIN, ")
        '8.09.08　得意先名称の追加
        strSQL.AppendLine(" SQ.TOKSK_NM1 AS SEQSK_NM1, ")
        strSQL.AppendLine(" SQ.TOKSK_NM2 AS SEQSK_NM2, ")
        strSQL.AppendLine(" SQ.SEIQ_SIM_YMD, ")
        strSQL.AppendLine(" SQ.SEIQ_FL, ")
        strSQL.AppendLine(" SQ.NYUKIN_GRP_KBN, ")
        strSQL.AppendLine(" SQ.EIG_TNT_CD, ")
        strSQL.AppendLine(" SQ.TOKSK_BNR_CD, ")
        strSQL.AppendLine(" SQ.TAX_PROC_FL, ")
        strSQL.AppendLine(" SQ.SIYO_KBN, ")
        strSQL.AppendLine(" SQ.WR_USER_NAME, ")
        strSQL.AppendLine(" CONVERT(VARCHAR, SQ.SIME_TIME, 121) AS SIME_TIME, ")
        strSQL.AppendLine(" IsNull(M29.TAN_NM, '') AS TAN_NM, ")
        strSQL.AppendLine(" IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")
        strSQL.AppendLine(" IsNull(M31.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK2 ")
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON ")
        strSQL.AppendLine("  (SQ.TOKSK_CD = WK2.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
        strSQL.AppendLine("  (M63.SEQSK_CD = WK2.SEQSK_CD AND M63.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        strSQL.AppendLine("  (M29.TAN_CD = SQ.EIG_TNT_CD AND M29.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        strSQL.AppendLine("  (M20.JIGYOU_CD = SQ.JIGYOU_CD AND M20.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M31_TOKSK_BNR AS M31 ON ")
        strSQL.AppendLine("  (M31.TOKSK_BNR_CD = SQ.TOKSK_BNR_CD AND M31.KAISYA_CD = '" & gstrKaiCd & "') ")
        ' 前残算出（前請締め日 < 売上伝票 < 今締め日）
        strSQL.AppendLine(" LEFT JOIN (")
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD, ")
        ' IsNull wraps the sum of the two columns, so a row where either column is NULL
        ' contributes 0. Example: ZEIOFF 1000 with IKKATUZEI NULL adds nothing.
        strSQL.AppendLine(" SUM(IsNull(RUI.ZEIOFF + RUI.IKKATUZEI, 0)) AS ZENKAI  ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")                       ' ５．計上済区分=計上済
        ' Strictly after the previous closing date and strictly before the current one. Rows dated
        ' on the closing date itself are left to the Uri query.
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")                        ' 前請求締め日 < 売上伝票
        strSQL.AppendLine(" RUI.SEIQ_YMD < '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ") ' 売上伝票 < 締め日
        strSQL.AppendLine(" DN.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")
        strSQL.AppendLine(") AS A1 ON ")
        strSQL.AppendLine("  (A1.SEQSK_CD  = WK2.SEQSK_CD) ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" WK2.TANID = '" & gstrTanmatu & "' AND WK2.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSQL_SeiqRui_Zenkai = strSQL.ToString

    End Function

    '/// <summary>
    '/// 入金必要部分の抽出
    '/// </summary>
    Public Function SubMakeSQL_SeiqRui_Nyukin() As String

        ' Counts rows dated exactly on the closing date and later than the previous closing date.
        ' The sum is negated, so stored negative payment amounts come out positive. Example: rows
        ' of -3000 and -2000 give NYU_KIN 5000.
        Dim strSQL As New StringBuilder

        SubMakeSQL_SeiqRui_Nyukin = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD,  ")
        strSQL.AppendLine(" (SUM(IsNull(RUI.ZEIOFF + RUI.ZEI, 0)) * -1) AS NYU_KIN  ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")                       ' ５．計上済区分=計上済
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")                        ' 前請求締め日 < 売上伝票
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ") ' 売上伝票 = 締め日
        ' Only DEN_BNR_CD '6' rows with the Kake flag on their DENKU_CD count as payments here.
        strSQL.AppendLine(" RUI.DEN_BNR_CD = '6' AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")

        SubMakeSQL_SeiqRui_Nyukin = strSQL.ToString

    End Function

    '/// <summary>
    '/// 入金調整必要部分の抽出
    '/// </summary>
    Public Function SubMakeSQL_SeiqRui_Nyukin_Tyosei() As String

        ' Same date window as the payment query, but chosen by the four DENKU_CD values listed and
        ' without the C06_DENKU join, so GENKAKE_FL is not checked.
        Dim strSQL As New StringBuilder

        SubMakeSQL_SeiqRui_Nyukin_Tyosei = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD,  ")
        strSQL.AppendLine(" (SUM(IsNull(RUI.ZEIOFF + RUI.ZEI, 0)) * -1) AS NYU_TYOSEI  ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")                       ' ５．計上済区分=計上済
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")                        ' 前請求締め日 < 売上伝票
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ") ' 売上伝票 = 締め日
        strSQL.AppendLine(" (RUI.DENKU_CD IN ( '617', '618', '61Y', '61Z')) AND ")      ' 入金調整
        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")

        SubMakeSQL_SeiqRui_Nyukin_Tyosei = strSQL.ToString

    End Function

    '/// <summary>
    '/// 売上額必要部分の抽出
    '/// </summary>
    Public Function SubMakeSQL_SeiqRui_Uri() As String

        ' Sums rows dated on the closing date that are DEN_BNR_CD '5' or DENKU_CD '961' or '991',
        ' with the Kake flag. URI_KIN is ZEIOFF + IKKATUZEI per row, with IsNull applied to the
        ' row sum as in the previous-balance query.
        Dim strSQL As New StringBuilder

        SubMakeSQL_SeiqRui_Uri = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD, ")
        strSQL.AppendLine(" SUM(IsNull(RUI.ZEIOFF + RUI.IKKATUZEI, 0)) AS URI_KIN, ")
        strSQL.AppendLine(" SUM(IsNull(RUI.IKKATUZEI, 0)) AS IKKATUZEI ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")

        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")                       ' ５．計上済区分=計上済
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")                        ' 前請求締め日 < 売上伝票
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ") ' 売上伝票 = 締め日
        strSQL.AppendLine(" DN.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
        strSQL.AppendLine(" (RUI.DEN_BNR_CD = '5' OR ")           '伝票分類コード＝５（売上）'
        strSQL.AppendLine("  RUI.DENKU_CD = '961' OR ")           ' 現金売掛
        strSQL.AppendLine("  RUI.DENKU_CD = '991') AND ")           ' 消費税 2007.05.09
        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")

        SubMakeSQL_SeiqRui_Uri = strSQL.ToString

    End Function

    '/// <summary>
    '/// 売上伝票枚数抽出
    '/// </summary>
    Public Function SubMakeSQL_SeiqRui_UriMaisu() As String

        ' The inner query groups by SEQSK_CD and DATA_NO so each slip appears once, and the outer
        ' query counts those slips. Example: one slip with three DEN_BNR_CD '5' lines and another
        ' with one line give URI_MAISU 2.
        Dim strSQL As New StringBuilder

        SubMakeSQL_SeiqRui_UriMaisu = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT A.SEQSK_CD, COUNT(*) AS URI_MAISU FROM ")
        strSQL.AppendLine("(")
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD, ")
        strSQL.AppendLine(" DATA_NO ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")                       ' ５．計上済区分=計上済
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")                        ' 前請求締め日 < 売上伝票
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ") ' 売上伝票 = 締め日
        strSQL.AppendLine(" (RUI.DEN_BNR_CD = '5') AND ")         ' 伝票分類コード＝５（売上）
        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD, RUI.DATA_NO ")
        strSQL.AppendLine(") AS A ")
        strSQL.AppendLine("GROUP BY SEQSK_CD ")

        SubMakeSQL_SeiqRui_UriMaisu = strSQL.ToString

    End Function

#End Region

#Region "'【請求書】"

    '//========================================================================
    '//  処 理 名 : 請求書検索
    '//
    '//  関 数 名 : FK26_GetData_Meisai
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function FK26_GetData_Meisai(ByVal PI_SeqskCd As String, ByVal PI_KonSimeYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer

        FK26_GetData_Meisai = -255

        Try

            PO_ErrMsg = ""

            ' The trimmed code is passed to each loader as the list value for ToSqlInList, so a
            ' single code yields IN ('code').
            PI_SeqskCd = PI_SeqskCd.Trim

            ' 請求書（売上）

            intRtn = GetData_Seiqsyo_Uriage(PI_SeqskCd, False, PO_ErrMsg)

            If intRtn < 0 Then Exit Try

            ' 請求書（入金）

            intRtn = GetData_Seiqsyo_Nyukin(PI_SeqskCd, PO_ErrMsg)

            If intRtn < 0 Then Exit Try

            ' 請求書（請求時一括税）

            intRtn = GetData_Seiqsyo_SeiqZei(PI_SeqskCd, PO_ErrMsg)

            If intRtn < 0 Then Exit Try

            ' 現場別遊休期間

            intRtn = GetData_M35_GENBA_IDLE_KIKAN(PI_SeqskCd, PI_KonSimeYmd, PO_ErrMsg)

            If intRtn < 0 Then Exit Try

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name

        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 請求書（売上に係る部分）のデータ取得
    '//
    '//  関 数 名 : GetData_Seiqsyo_Uriage
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function GetData_Seiqsyo_Uriage(ByVal PI_CSV_SeqskCd As String, ByVal PI_SY As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' PI_SY True fills SeqUriage_SY with normal lines only (GYO_SYU_FL = 0), each carrying the
        ' summed basic-fee lines (GYO_SYU_FL = 1) of the same DATA_NO and MEI_SEQ. False fills
        ' SeqUriage with every line.
        Dim strSQL As New StringBuilder
        Dim tblNm As String = If(PI_SY, "SeqUriage_SY", "SeqUriage")

        GetData_Seiqsyo_Uriage = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.GENBA_CD, ")
            strSQL.AppendLine(" (IsNull(TK.TOKSK_NM1, '') + IsNull(TK.TOKSK_NM2, '')) AS TOKSK_MST_NM12, ")
            strSQL.AppendLine(" (IsNull(GE.GENBA_NM1, '') + IsNull(GE.GENBA_NM2, '')) AS GENBA_MST_NM12, ")
            strSQL.AppendLine(" IsNull(HNS.SEIQ_MEI_BNR_NO, 1) AS SEIQ_MEI_BNR_NO, ")
            strSQL.AppendLine(" H.START_YMD AS START_YMD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_YMD AS SORT_YMD, ")      ' 一括売上返却対応で SORT_YMD を H.DEN_YMDに変更
            strSQL.AppendLine(" H.HAIT_YMD, ")
            strSQL.AppendLine(" H.HENK_YMD, ") '一括売上返却　返却日追加 2013.11.06
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.JYU_NO,")
            strSQL.AppendLine(" H.JDATA_NO, ")
            strSQL.AppendLine(" H.KEIZOKU_FL, ")
            strSQL.AppendLine(" H.SIME_YMD, ")
            strSQL.AppendLine(" H.SIME_YMD_INIT, ")
            strSQL.AppendLine(" H.GOTANTOU, ")
            strSQL.AppendLine(" H.TAX_PROC_FL, ")
            strSQL.AppendLine(" B.MEI_SEQ, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.JMEI_SEQ, ")
            strSQL.AppendLine(" B.SYUKKA_DATA_NO, ") 'DLのデータでは0の設定となる条項があり入力チェックが外れてデータ連携に失敗したため追加
            strSQL.AppendLine(" B.GYO_SYU_FL, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            ' The key comes from the normal line with the same DATA_NO and MEI_SEQ, so basic-fee
            ' lines share their normal line's key. MakeHinKasiList groups on this key.
            strSQL.AppendLine(" (B_Normal.HIN_CD + B_Normal.HIN_NM1 + B_Normal.KIKAKU) AS HIN_SUM_KEY, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" B.TUKISU, ")
            strSQL.AppendLine(" B.NISSU, ")
            strSQL.AppendLine(" B.HOSYO_NISSU, ")
            strSQL.AppendLine(" B.HOSYO_TEKIYOU_NISSU, ")
            strSQL.AppendLine(" B.KIKAN_FROM, ")
            strSQL.AppendLine(" B.KIKAN_TO, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" B.ZEI, ")
            strSQL.AppendLine(" B.KAZEI_CD, ")
            strSQL.AppendLine(" B.ZEIRIT, ")
            strSQL.AppendLine(" IsNull(HN.HIN_NM, '') AS HIN_MST_HIN_NM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ") '18.05.18
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ") '10.02.03
            ' Placeholder column that MakeHinKasiList sets to 1 on rows already counted as
            ' returns.
            strSQL.AppendLine(" 0 AS DougetuIkkatuHenk, ") '初期値0を設定する
            strSQL.AppendLine(" IsNull(TK.HOSYO_SEIQ_FL, '') AS HOSYO_SEIQ_FL, ")
            strSQL.AppendLine(" IsNull(KensyuB.KIKAKU, '') AS Kensyu_KIKAKU, ")
            strSQL.AppendLine(" IsNull(KensyuH.KENSYU_NO, 0) AS KENSYU_NO, ")
            strSQL.AppendLine(" IsNull(HN_Kensyu.HIN_NM, '') AS Kensyu_HIN_NM, ")
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1 ")
            ' The summary table holds each normal line with its basic-fee lines (GYO_SYU_FL = 1) summed beside it.
            If PI_SY Then strSQL.AppendLine(", IsNull(BK.KIN, 0) AS KihonKin, IsNull(BK.TANKA, 0) AS KihonTanka, IsNull(BK.ZEIOFF, 0) AS KihonZeioff, IsNull(BK.IKKATUZEI, 0) AS kihonIkkatuZei ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            ' Header and body are joined on DATA_NO; the company test is applied to the body side.
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B_Normal ON " & _
                              " B_Normal.GYO_SYU_FL = " & CInt(genmGyoSyuFl.Normal) & " AND " & _
                              " B_Normal.DATA_NO = B.DATA_NO AND " & _
                              " B_Normal.MEI_SEQ = B.MEI_SEQ AND " & _
                              " B_Normal.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The inner join requires the billing destination to exist in M32_TOKSK. The
            ' WR_USER_NAME filter below tests this alias.
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ") 'TOKSK_CDに変更 2017/06/20
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & CInt(genmZeibun.Uri) & " ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D08_SYUKKA AS SYUKKA ON " & _
                              "SYUKKA.SYUKKA_DATA_NO = B.SYUKKA_DATA_NO AND " & _
                              "SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = H.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.GYO_SYU_FL = 0 AND JB.KAISYA_CD = '" & gstrKaiCd & "' ") '2012/05/16 LEFTでないとセット出荷のレコードが抽出できないので修正
            strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON JH.JDATA_NO = JB.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ") '2010/10/05
            strSQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS KensyuB ON " & _
                          " KensyuB.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND " & _
                          " KensyuB.KENSYU_MEI_SEQ = B.KENSYU_MEI_SEQ AND " & _
                          " KensyuB.KAISYA_CD = '" & gstrKaiCd & "' ") '7.09.05
            strSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS KensyuH ON " & _
                          "KensyuH.KENSYU_DATA_NO = KensyuB.KENSYU_DATA_NO AND " & _
                          "KensyuH.KAISYA_CD = '" & gstrKaiCd & "' ") '7.09.05
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN_Kensyu ON " & _
                          "HN_Kensyu.HIN_CD = KensyuB.HIN_CD AND " & _
                          "HN_Kensyu.KAISYA_CD = '" & gstrKaiCd & "' ") '7.09.05
            ' Sums, per DATA_NO and MEI_SEQ, the amount, pre-tax amount and lump tax of basic-fee
            ' lines, and takes the highest unit price. Example: two basic-fee lines of 500 and 300
            ' give KihonKin 800.
            If PI_SY Then strSQL.AppendLine(" LEFT JOIN (SELECT KAISYA_CD, DATA_NO, MEI_SEQ, SUM(KIN) AS KIN, MAX(TANKA) AS TANKA, SUM(ZEIOFF) AS ZEIOFF, SUM(IKKATUZEI) AS IKKATUZEI FROM D12_URI_BD WHERE GYO_SYU_FL = 1 GROUP BY KAISYA_CD, DATA_NO, MEI_SEQ) AS BK ON BK.KAISYA_CD = B.KAISYA_CD AND BK.DATA_NO = B.DATA_NO AND BK.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            ' In the summary form only normal lines are returned, because basic-fee amounts are
            ' already carried in the Kihon columns.
            If PI_SY Then strSQL.AppendLine(" B.GYO_SYU_FL = 0 AND ")
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & ToSqlInList(PI_CSV_SeqskCd) & "')) AND  ")
            '⑧ＷＲ連係した請求先 
            '得意先マスタのＷＲ連係フラグが'-'でもマイナスクエリーは未対応でプラスクエリーごり
            If gusrFK26_Joken.WRRenkeiOnly = True Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            ' Keeps booked lines of this closing date with an empty KESSAN_SETL_YMD and the Kake
            ' flag. DENKU_CD '991' lines are left out here because GetData_Seiqsyo_SeiqZei loads
            ' them.
            strSQL.AppendLine(" H.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")              ' ５．計上済区分＝計上(1)
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")   ' 締め日
            strSQL.AppendLine(" H.KESSAN_SETL_YMD = '' AND ")
            strSQL.AppendLine(" B.DENKU_CD <> '991' AND ")                       ' 伝票区分コードが消費税残高対象伝票
            strSQL.AppendLine(" H.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")       ' 締めタイプ
            strSQL.AppendLine(" DN.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
            '一括売上返却の場合、継続flg=1の行レコードだけのとき、返却の表示・非表示区分をみて処理
            If gusrFK26_Joken.injiIkkatuKeizoku = False Then
                ' 印字設定(一括売上返却_前月未返却)を使用しない場合 
                strSQL.AppendLine(" NOT (IsNull(HNS.HIN_SYU_BNR, 0) IN (" & CInt(genmHinSyuBnr.Rent_Ikkatu) & "," & CInt(genmHinSyuBnr.Rent_HigimeIkkatu) & ") AND H.KEIZOKU_FL = 1 AND H.HENK_YMD = '') AND ")  ' 一括売上返却 継続 且つ返却日='' なら印字しない
            End If
            If gusrFK26_Joken.injiIkkatuHenkyaku = False Then
                ' 印字設定(一括売上返却_返却済)を使用しない場合 
                strSQL.AppendLine(" NOT (IsNull(HNS.HIN_SYU_BNR, 0) IN (" & CInt(genmHinSyuBnr.Rent_Ikkatu) & "," & CInt(genmHinSyuBnr.Rent_HigimeIkkatu) & ") AND H.KEIZOKU_FL = 1 AND H.HENK_YMD <> '') AND ")  ' 一括売上返却 継続 且つ返却日<>'' なら印字しない
            End If
            ' Drops zero-amount lines of items whose NOUHIN_PRIN_FL equals fuyou.
            strSQL.AppendLine(" NOT (HN.NOUHIN_PRIN_FL = " & CInt(genmNohinPrintFL.fuyou) & " AND B.KIN = 0) AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 再発行を見込んで前に作ったテーブルを消す
            Try
                ' Removing a table that does not exist throws ArgumentException. It is ignored, so
                ' the first load and each reload take the same path.
                m_dsFK26_Seqsyo.Tables.Remove(tblNm)
            Catch ex As Exception
                ' 該当するデータがない場合の例外を握りつぶす。
            End Try

            ' テーブルを作成します。
            Dim intRtn As Integer
            intRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsFK26_Seqsyo, tblNm)

            If intRtn < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If
            With m_dsFK26_Seqsyo.Tables(tblNm)
                ' Case-sensitive comparison applies to the string filters that MakeHinKasiList
                ' runs with Select on this table.
                .CaseSensitive = True
            End With

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name
        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 請求書（請求時一括税に係る部分）のデータ取得
    '//
    '//  関 数 名 : GetData_Seiqsyo_SeiqZei
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function GetData_Seiqsyo_SeiqZei(ByVal PI_CSV_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Loads only DENKU_CD '991' lines, with the same header filters as the sales query, into
        ' SeqZei. GENBA_MST_NM12 is given as '' and SORT_YMD falls back from START_YMD to DEN_YMD,
        ' so the rows carry the same names for these columns as the sales rows.
        Dim strSQL As New StringBuilder

        GetData_Seiqsyo_SeiqZei = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.GENBA_CD, ")
            strSQL.AppendLine(" (IsNull(TK.TOKSK_NM1, '') + ' ' + IsNull(TK.TOKSK_NM2, '')) AS TOKSK_MST_NM12, ")
            strSQL.AppendLine(" '' AS GENBA_MST_NM12, ")
            strSQL.AppendLine(" H.START_YMD AS START_YMD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" (CASE WHEN H.START_YMD <>'' THEN H.START_YMD ELSE H.DEN_YMD END) AS SORT_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.TEKI_NM, ")
            strSQL.AppendLine(" H.SIME_YMD, ")
            strSQL.AppendLine(" B.MEI_SEQ, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" B.ZEI, ")
            strSQL.AppendLine(" B.KAZEI_CD, ")
            strSQL.AppendLine(" B.ZEIRIT, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ") '2010/02/03
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ") 'TOKSK_CDに変更 2008/11/29
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & CInt(genmZeibun.Uri) & " ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & ToSqlInList(PI_CSV_SeqskCd) & "')) AND  ")
            '⑧ＷＲ連係した請求先 
            '得意先マスタのＷＲ連係フラグが'-'でもマイナスクエリーは未対応でプラスクエリーごり
            If gusrFK26_Joken.WRRenkeiOnly = True Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            strSQL.AppendLine(" H.KEIJO_FL = " & CInt(genmKeijoFl.Zumi) & " AND ")              ' ５．計上済区分＝計上(1)
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")   ' 締め日
            strSQL.AppendLine(" H.KESSAN_SETL_YMD = '' AND ")
            strSQL.AppendLine(" B.DENKU_CD = '991' AND ")                       ' 伝票区分コードが消費税残高対象伝票
            strSQL.AppendLine(" H.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")       ' 締めタイプ
            strSQL.AppendLine(" DN.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Sorted by slip date, then newest DATA_NO first, then line order.
            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC, B.LINE_NO ASC ") 'ADD 2013.06.07 消費税伝票の並び順を請求伝票に合わせ

            ' 再発行を見込んで前に作ったテーブルを消す
            Try
                m_dsFK26_Seqsyo.Tables.Remove("SeqZei")
            Catch ex As Exception
                ' 該当するデータがない場合の例外を握りつぶす。
            End Try

            ' テーブルを作成します。
            Dim intRtn As Integer
            intRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsFK26_Seqsyo, "SeqZei")

            If intRtn < 0 Then
                PO_ErrMsg = "請求時一括税データの読み込みに失敗しました"
                Exit Try
            End If

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name
        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 請求書（入金に係る部分）のデータ取得
    '//
    '//  関 数 名 : GetData_Seiqsyo_Nyukin
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function GetData_Seiqsyo_Nyukin(ByVal PI_CSV_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Loads payment slips of this closing date for the listed billing destinations into
        ' SeqNyukin, with the destination's address columns taken from M32_TOKSK. Body lines are
        ' LEFT JOINed, but the GENKAKE_FL test on DN in WHERE keeps only headers that have a body
        ' line whose DENKU_CD has the Kake flag.
        Dim strSQL As New StringBuilder

        GetData_Seiqsyo_Nyukin = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.SEQSK_CD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_YMD AS SORT_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.SIME_YMD, ")
            '                                    請求先マスタ用
            strSQL.AppendLine(" SQ.TOKSK_NM1, ")
            strSQL.AppendLine(" SQ.TOKSK_NM2, ")
            strSQL.AppendLine(" SQ.POST_NO AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" SQ.ADR1 AS TOKSK_ADR1, ")
            strSQL.AppendLine(" SQ.ADR2 AS TOKSK_ADR2, ")
            strSQL.AppendLine(" SQ.KEISYO_NM AS TOKSK_KEISYO_NM, ")
            '---------------------------------------------------------------------------
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.KOZA_CD, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.ZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" IsNull(KZ.KOZA_NM, '') AS KOZA_NM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D71_NYUKN_HD AS H ")
            strSQL.AppendLine(" LEFT JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS SQ ON SQ.TOKSK_CD = H.SEQSK_CD AND SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" (H.SEQSK_CD IN ('" & ToSqlInList(PI_CSV_SeqskCd) & "')) AND  ")
            '⑧ＷＲ連係した請求先 
            '得意先マスタのＷＲ連係フラグが'-'でもマイナスクエリーは未対応でプラスクエリーごり
            If gusrFK26_Joken.WRRenkeiOnly = True Then
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                strSQL.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
            strSQL.AppendLine(" DN.GENKAKE_FL = " & CInt(genmGenKakeFl.Kake) & " AND ")
            strSQL.AppendLine(" H.SIME_TYPE = " & CInt(genmSimeType.Tuki) & " AND ")   ' 締めタイプ
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY ")
            ' Sorted by slip date, with the newest DATA_NO first within a date.
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DATA_NO DESC ")

            ' 再発行を見込んで前に作ったテーブルを消す
            Try
                m_dsFK26_Seqsyo.Tables.Remove("SeqNyukin")
            Catch ex As Exception
                ' 該当するデータがない場合の例外を握りつぶす。
            End Try

            ' テーブルを作成します。

            Dim intRtn As Integer

            intRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsFK26_Seqsyo, "SeqNyukin")

            If intRtn < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Try
            End If

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name
        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 現場別遊休期間マスタのデータ取得
    '//
    '//  関 数 名 : GetData_M35_GENBA_IDLE_KIKAN
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function GetData_M35_GENBA_IDLE_KIKAN(ByVal PI_CSV_SeqskCd As String, _
                                                 ByVal PI_KonSimeYmd As String, _
                                                 ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        Dim strTokCD As New StringBuilder

        Dim strPreSimeYmd As String

        GetData_M35_GENBA_IDLE_KIKAN = -255

        Try

            PO_ErrMsg = ""

            ' Subquery listing every customer whose SEQSK_CD is in the given list, used as the IN
            ' set for the idle-period rows.
            strTokCD.Length = 0
            strTokCD.AppendLine("SELECT TOKSK_CD FROM M32_TOKSK WHERE ")
            strTokCD.AppendLine(" (SEQSK_CD IN ('" & ToSqlInList(PI_CSV_SeqskCd) & "')) AND  ")
            strTokCD.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" M35.TOKSK_CD, ")
            strSQL.AppendLine(" M35.GENBA_CD, ")
            strSQL.AppendLine(" M35.IDLE_KIKAN_FROM, ")
            strSQL.AppendLine(" M35.IDLE_KIKAN_TO, ")
            ' The customer's three closing settings, defaulted to 0 or '' when no customer row
            ' exists, feed the previous closing date calculation below.
            strSQL.AppendLine(" IsNull(M32.SIME_YMD1, 0) AS SIME_YMD1, ")
            strSQL.AppendLine(" IsNull(M32.CHUKET_MD, '') AS CHUKET_MD, ")
            strSQL.AppendLine(" IsNull(M32.HONKET_MD, '') AS HONKET_MD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M35_GENBA_IDLE_KIKAN AS M35 ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("  M32.TOKSK_CD = M35.TOKSK_CD AND ")
            strSQL.AppendLine("  M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ( M35.TOKSK_CD IN (" & strTokCD.ToString & ")) AND  ")
            strSQL.AppendLine("  M35.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" M35.TOKSK_CD ASC, M35.GENBA_CD ASC, M35.IDLE_KIKAN_FROM ASC ")

            Dim intRtn As Integer

            ' 再発行を見込んで前に作ったテーブルを消す
            Try
                m_dsFK26_Seqsyo.Tables.Remove("IdleKikan")
            Catch ex As Exception
                ' 該当するデータがない場合の例外を握りつぶす。
            End Try

            ' テーブルを作成します。
            intRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, m_dsFK26_Seqsyo, "IdleKikan")

            If intRtn < 0 Then
                PO_ErrMsg = "現場別遊休期間マスタの読み込みに失敗しました"
                Exit Try
            End If

            ' Added after the fill: PRE_SIM_YMD holds each row's previous closing date, and
            ' IDLE_ON_FL stays DBNull unless set to 1.
            m_dsFK26_Seqsyo.Tables("IdleKikan").Columns.Add("PRE_SIM_YMD", System.Type.GetType("System.String"))
            m_dsFK26_Seqsyo.Tables("IdleKikan").Columns.Add("IDLE_ON_FL", System.Type.GetType("System.Int32"))

            For intLoop As Integer = 0 To m_dsFK26_Seqsyo.Tables("IdleKikan").Rows.Count - 1
                With m_dsFK26_Seqsyo.Tables("IdleKikan").Rows(intLoop)
                    strPreSimeYmd = ""
                    ' 前締め日 計算
                    intRtn = FK22.FK22_Calc_PreSimeYmd(PI_KonSimeYmd, _
                                                       CStr(.Item("SIME_YMD1")), CStr(.Item("CHUKET_MD")), CStr(.Item("HONKET_MD")), _
                                                       True, strPreSimeYmd, PO_ErrMsg)
                    If intRtn < 0 Then
                        Exit Try
                    End If
                    .Item("PRE_SIM_YMD") = strPreSimeYmd
                    ' The flag is set when the idle period overlaps the billing period. The period
                    ' must either have no end or end on or after the previous closing date, and it
                    ' must start on or before the current closing date. All comparisons are on
                    ' trimmed strings, so the dates must share one fixed-width format.
                    If CStr(.Item("IDLE_KIKAN_TO")).Trim = "" OrElse _
                       CStr(.Item("IDLE_KIKAN_TO")).Trim >= strPreSimeYmd Then
                        If PI_KonSimeYmd >= CStr(.Item("IDLE_KIKAN_FROM")).Trim Then
                            .Item("IDLE_ON_FL") = 1
                        End If
                    End If
                End With
            Next

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name
        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 品種かしリスト作成
    '//
    '//  関 数 名 : MakeHinKasiList
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function MakeHinKasiList(ByRef PI_drMeisai() As DataRow, _
                                    ByRef PO_HinKasiList As List(Of typFk26HinKasiInfo), _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' PI_drMeisai must be sorted so that rows with the same HIN_SUM_KEY are adjacent. Rows
        ' with GYO_SYU_FL = 1 are skipped entirely. PO_HinKasiList must already exist, because it
        ' is cleared, not created.
        MakeHinKasiList = -255

        Try

            PO_ErrMsg = ""

            PO_HinKasiList.Clear()

            Dim usrHinKasiInfo As New typFk26HinKasiInfo

            For intLoop As Integer = 0 To PI_drMeisai.Length - 1
                If CInt(PI_drMeisai(intLoop).Item("GYO_SYU_FL")) <> 1 Then
                    ' A new entry starts when the key differs from the row just before, whichever
                    ' GYO_SYU_FL that row has. The finished entry is added only from the second
                    ' row onward, and the last entry is added after the loop.
                    If intLoop = 0 OrElse CStr(PI_drMeisai(intLoop - 1).Item("HIN_SUM_KEY")).Trim <> CStr(PI_drMeisai(intLoop).Item("HIN_SUM_KEY")).Trim Then
                        If intLoop <> 0 Then
                            PO_HinKasiList.Add(usrHinKasiInfo)
                        End If
                        usrHinKasiInfo = New typFk26HinKasiInfo
                        usrHinKasiInfo.Initialize()
                        usrHinKasiInfo.HinSumKey = CStr(PI_drMeisai(intLoop).Item("HIN_SUM_KEY")).Trim
                        If CStr(PI_drMeisai(intLoop).Item("KIKAKU")).Trim = "" Then
                            usrHinKasiInfo.HinNm = CStr(PI_drMeisai(intLoop).Item("HIN_NM1")).Trim
                        Else
                            usrHinKasiInfo.HinNm = CStr(PI_drMeisai(intLoop).Item("HIN_NM1")).Trim & " (" & CStr(PI_drMeisai(intLoop).Item("KIKAKU")).Trim & ")"
                        End If
                    End If
                    ' 数量は明細で入力した数量
                    ' 必要部分は売上データを抜いて計算する。（当月一括返却を除く）


                    Dim drs() As DataRow
                    Dim intSubLoop As Integer

                    If CInt(PI_drMeisai(intLoop).Item("DougetuIkkatuHenk")) <> 1 Then

                        If CInt(PI_drMeisai(intLoop).Item("KEIZOKU_FL")) = 1 Then

                            Dim intJdataNo As Integer = CInt(PI_drMeisai(intLoop).Item("JDATA_NO"))
                            Dim intJmeiSeq As Integer = CInt(PI_drMeisai(intLoop).Item("JMEI_SEQ"))

                            ' 前月一括返却でない場合

                            drs = m_dsFK26_Seqsyo.Tables("SeqUriage").Select( _
                                "JDATA_NO = " & intJdataNo & " AND " & _
                                "JMEI_SEQ = " & intJmeiSeq & " AND " & _
                                       "KEIZOKU_FL = 0 AND GYO_SYU_FL=0")
                            If drs.Length = 0 Then
                                usrHinKasiInfo.zenZanSur += CDec(PI_drMeisai(intLoop).Item("SUR"))
                            End If

                        End If

                        ' 継続Flg=0で、返却の無いものは今回の数量に計上する。
                        If CInt(PI_drMeisai(intLoop).Item("KEIZOKU_FL")) = 0 Then
                            usrHinKasiInfo.kasiSur += CDec(PI_drMeisai(intLoop).Item("SUR"))
                        End If

                        ' 返却の有るものは返却に計上する。
                        If CStr(PI_drMeisai(intLoop).Item("HENK_YMD")).Trim <> "" Then
                            usrHinKasiInfo.henkSur += CDec(PI_drMeisai(intLoop).Item("SUR"))
                        End If

                        ' 継続Flg=0で締め日の更新がないものは今月残り数に計上する。(返却があってももちろんオッケーとする)
                        If CStr(PI_drMeisai(intLoop).Item("HENK_YMD")).Trim = "" AndAlso _
                           CStr(PI_drMeisai(intLoop).Item("SIME_YMD")).Trim = CStr(PI_drMeisai(intLoop).Item("SIME_YMD_INIT")).Trim Then
                            usrHinKasiInfo.konZanSur += CDec(PI_drMeisai(intLoop).Item("SUR"))
                        End If
                    End If

                    ' Runs even for rows marked above, and only for unreturned, non-continuing
                    ' lines of item kind 101 or 102.
                    If CStr(PI_drMeisai(intLoop).Item("HENK_YMD")).Trim = "" _
                    AndAlso CInt(PI_drMeisai(intLoop).Item("KEIZOKU_FL")) = 0 Then

                        ' ローテーション(101), 固定(102) について
                        ' 継続していない場合の返却をチェック
                        ' 当月の返却が、品揃（現況）の残り数に反映されていないので反映を行なう。
                        If CInt(PI_drMeisai(intLoop).Item("HIN_SYU_BNR")) = 101 _
                        OrElse CInt(PI_drMeisai(intLoop).Item("HIN_SYU_BNR")) = 102 _
                        Then
                            ' Finds every SeqUriage row of the same shipment that has a return
                            ' date. Example: an unreturned line of 10 and a returned row of 4 for
                            ' the same SYUKKA_DATA_NO leave henkSur 4 and konZanSur 6, and the
                            ' returned row is marked so its 4 is not added again when the loop
                            ' reaches it.
                            drs = m_dsFK26_Seqsyo.Tables("SeqUriage").Select( _
                                "SYUKKA_DATA_NO = " & CStr(PI_drMeisai(intLoop).Item("SYUKKA_DATA_NO")) & _
                                " AND HENK_YMD <> '' ")

                            ' 返却済の品種かし残りに反映されている為、品種かし残より差し引くように修正 10.04.05 2010.04.14
                            For intSubLoop = 0 To drs.Length - 1
                                usrHinKasiInfo.henkSur += CDec(drs(intSubLoop).Item("SUR"))
                                usrHinKasiInfo.konZanSur -= CDec(drs(intSubLoop).Item("SUR"))
                                '「返却処理返品あり」の場合に二重に品種かしリストが印字されることへの対応'ADD 2013.05.31
                                drs(intSubLoop).Item("DougetuIkkatuHenk") = 1
                            Next

                        End If
                    End If
                End If
            Next
            ' Adds the last open entry. An empty input array still yields one entry holding the
            ' structure's default values.
            PO_HinKasiList.Add(usrHinKasiInfo)

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name

        End Try

    End Function

    '//========================================================================
    '//  処 理 名 : 品種毎返却済数データ取得
    '//
    '//  関 数 名 : GetData_HenkyakuZumi
    '//
    '//------------------------------------------------------------------------
    '//
    '//  【戻り値】：   0以上　　：  正常(残件数)
    '//                -1 　　：  該当データなし
    '//                -99　　：　処理区分異常（内部処理エラー）
    '//                -255　　：  エラー（SQLエラー含む）
    '//
    '//  【備考】：
    '//
    '//========================================================================
    Public Function GetData_HenkyakuZumi(ByVal PI_dr As DataRow, _
                                         ByRef PO_blnHenkZumiFl As Boolean, _
                                         ByRef PO_ErrMsg As String) As Integer

        ' Computes, for one sales row, whether its shipment is fully returned as of that row's
        ' SIME_YMD, and writes the answer to PO_blnHenkZumiFl. The DataSet is local and new on
        ' each call.
        Dim dsHenk As New DataSet
        Dim strSQL As New StringBuilder

        Dim decHenkSur As Decimal

        GetData_HenkyakuZumi = -255

        Try

            PO_ErrMsg = ""

            decHenkSur = 0

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" A.SYUKKA_DATA_NO, ")
            ' The remainder is the shipped SYUKKA_SUR (0 when no D08 row exists) minus the
            ' returned quantity. Example: 10 shipped and 10 returned by the closing date gives 0;
            ' 10 shipped and 6 returned gives 4.
            strSQL.AppendLine(" ISNULL(D08.SYUKKA_SUR,0) - A.HENK_SUR AS ZAN_SUR ")
            strSQL.AppendLine("FROM ( ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SYUKKA_DATA_NO, ")
            strSQL.AppendLine(" ISNULL(SUM(UHK.HENK_SUR),0) AS HENK_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D13_HENKYAK AS UHK ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SYUKKA_DATA_NO = " & CInt(PI_dr.Item("SYUKKA_DATA_NO")) & " AND  ")
            ' Only returns dated on or before the row's closing date count, compared as strings.
            strSQL.AppendLine(" HENK_YMD <= '" & CStr(PI_dr.Item("SIME_YMD")) & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("GROUP BY SYUKKA_DATA_NO ")
            strSQL.AppendLine(" ) AS A ")
            strSQL.AppendLine(" LEFT JOIN D08_SYUKKA AS D08 ON ")
            strSQL.AppendLine(" D08.SYUKKA_DATA_NO = A.SYUKKA_DATA_NO AND ")
            strSQL.AppendLine(" D08.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' 再発行を見込んで前に作ったテーブルを消す
            Try
                dsHenk.Tables.Remove("Uri_Henk")
            Catch ex As Exception
                ' 該当するデータがない場合の例外を握りつぶす。
            End Try

            ' テーブルを作成します。
            Dim intRtn As Integer

            intRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, dsHenk, "Uri_Henk")

            If intRtn < 0 Then
                PO_ErrMsg = "売上返却データの読み込みに失敗しました"
                Exit Try
            End If

            ' With no return rows the inner GROUP BY yields nothing. The row's own SUR is then
            ' used as the remainder, so a positive SUR counts as not returned and a SUR of 0 or
            ' less counts as returned.
            If dsHenk.Tables(0).Rows.Count > 0 Then
                decHenkSur = CDec(dsHenk.Tables(0).Rows(0).Item("ZAN_SUR"))
            Else
                decHenkSur = CDec(PI_dr.Item("SUR")) - 0
            End If

            ' A remainder of zero or below means fully returned. Example: a remainder of 0 gives
            ' True, and a remainder of 4 gives False.
            If decHenkSur <= 0 Then
                PO_blnHenkZumiFl = True
            Else
                PO_blnHenkZumiFl = False
            End If

            Return 0

        Catch oExcept As Exception

            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            'システムエラー
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & oFrame.GetMethod.ReflectedType.ToString & vbCrLf & oFrame.GetMethod.Name

        End Try

    End Function

#End Region

End Module
