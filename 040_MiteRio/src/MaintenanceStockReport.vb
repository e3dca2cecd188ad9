' Builds the data for two maintenance stock list reports from database reads, driven by the shared
' condition record m_Joken, which every function here reads directly and so must be filled before
' any of them is called. GetData_Itiran_SoukoHin loads the item and warehouse masters and two
' R31_SOUKO_HIN aggregations into the scratch set m_dsTmp. For each warehouse it derives
' carry-over, pick-up, maintained, finished and remaining quantities per item with
' DataTable.Compute, adds one table per warehouse with a total row, and puts a grand total row on
' the last table. GetData_Itiran_KensyuHin walks one joined inspection/maintenance query in
' inspection number order, emitting detail rows, optional per-number break rows and a closing
' grand total. Both use AddColumn_Itiran for the shared column layout, SetRowInit for blank/zero
' defaults and the MakeSql_ builders for their SQL text.
Imports GrapeCity.Win.Editors
Imports VB = Microsoft.VisualBasic

Module MaintenanceStockReport

    ''' <summary>
    ''' Replaced with a new DataSet at the start of each GetData_ function, so the named tables
    ''' (Hin, Souko, Zan, Hassei, KenSeb) from one run cannot collide with the same names left over
    ''' from a previous run.
    ''' </summary>
    Private m_dsTmp As New DataSet          'データセット（内部処理用）
    Public m_JokenSql As New System.Text.StringBuilder  'SQL:帳票条件（日付・月次条件）

    Public m_SeibiJpnNm() As String     'SQL:整備項目：日本語名
    Public Enum ReportKind           '帳票種類
        KensyuHin = 0       '検収・整備品一覧表
        SoukoHin = 1        '倉庫・整備品一覧表
    End Enum
    ''' <summary>
    ''' Chooses which quantities are reported. Unfinished uses SUR and MI_SEIBI_SUR and fills the
    ''' pick-up column. Each Syanai value switches MakeSql_Read_R31 and the KensyuHin loop to the
    ''' matching SYANAI_SEIBI_n columns and leaves the pick-up column at zero.
    ''' </summary>
    Public Enum enmHyojiSeibi
        Unfinished         '未整備
        Syanai1            '車内整備１
        Syanai2            '車内整備２
        Syanai3            '車内整備３
        ListEnd             'リストエンド
    End Enum

    '<項目列定数>
    Public Enum enmFldCol
        ''' <summary>
        ''' Indexes the running-total arrays. ListEnd equals the number of real members, so arrays
        ''' declared with upper bound ListEnd - 1 get five slots, 0 to 4, one per numeric report
        ''' column.
        ''' </summary>
        ZenkaiZan = 0   '前回残
        HikitoriSur     '引取数量
        SeibiSumiSur    '整備数量
        SeibiEndSur     '整備終了数量
        KonkaiZan       '今回残
        ListEnd         'リストエンド
    End Enum

    '===================================================================================
    ' 処理      : 条件レコード型
    ' 機能説明  : 条件値を格納するレコードの定義
    ' 備考      :
    Public Structure Joken
        ''' <summary>
        ''' Filter record read through m_Joken by every SQL builder and both GetData_ functions. For
        ''' the code, item and category fields an empty string drops that condition from the WHERE
        ''' clause, while KikanFr and KikanTo are always inserted.
        ''' </summary>
        Dim ReportKind As ReportKind           '帳票種類
        Dim KikanFr As String               '期間（自）
        Dim KikanTo As String               '期間（至）
        Dim SoukoCd As String               '倉庫コード
        ''' <summary>
        ''' Converted with Val in MakeSql_Read_KensyuSeibi, so only the leading numeric part counts:
        ''' "12A" filters on 12, and a non-numeric entry becomes 0.
        ''' </summary>
        Dim KensyuNoFr As String            '検収No（自）
        Dim KensyuNoTo As String            '検収No（至）
        Dim ItemCodeFrom As String          '品名コード（自）
        Dim ItemCodeTo As String            '品名コード（至）
        Dim ItemCategoryCode1 As String       '品区分コード１
        Dim ItemCategoryCode2 As String       '品区分コード２
        Dim hyojiSeibi As enmHyojiSeibi     '表示整備項目
        Dim ItemKind1 As String             '品区分１
        Dim ItemKind2 As String             '品区分２
        Dim ItemKind3 As String             '品区分３
        Dim ItemKind4 As String             '品区分４
        Dim ItemKind5 As String             '品区分５
        ''' <summary>
        ''' When True, a row is hidden if its pick-up, maintained and finished columns are all zero,
        ''' whatever its carry-over or remaining values are.
        ''' </summary>
        Dim Jogai_Hassei0 As Boolean        '発生ゼロは表示しない
        ''' <summary>
        ''' When True, a row is hidden only if the pick-up, maintained, finished and remaining
        ''' columns are all zero; this is the weaker filter of the two.
        ''' </summary>
        Dim Jogai_All0 As Boolean           '全項目発生ゼロは表示しない
        ''' <summary>
        ''' The four warehouse category flags are turned into an OR condition by
        ''' MakeSql_Read_SoukoM. When all four are True, or all four are False, no category
        ''' condition is added at all.
        ''' </summary>
        Dim SoukoKbn_Jisya As Boolean       '倉庫区分（自社在庫）
        Dim SoukoKbn_ZaikoNotNeed As Boolean       '倉庫区分（自社在庫なし）
        Dim SoukoKbn_Azuke As Boolean       '倉庫区分（委託在庫預け）
        Dim SoukoKbn_Azukari As Boolean     '倉庫区分（委託在庫預り）
        ''' <summary>
        ''' Read only by GetData_Itiran_KensyuHin, where it turns on the per-inspection-number total
        ''' rows.
        ''' </summary>
        Dim KensyuKei As Boolean            '検収計を表示
        ' 機能      : 初期化プロシージャ
        ' 返り値     : なし
        ' 機能説明   : レコード内のデータをクリア（nullや０など）する
        ' 備考       :
        Public Sub Initialize()     'レコード初期化
            ' Resets every field to a blank, zero or default value. The defaults keep both zero
            ' filters on and select only the own-stock warehouse category.
            ReportKind = MaintenanceStockReport.ReportKind.KensyuHin        '帳票種類
            KikanFr = ""                '開始期間
            KikanTo = ""                '終了期間
            SoukoCd = ""                '倉庫コード
            'ログインユーザーの倉庫コードをセットする
            FK02_Search_Jigyou(gstrInpJigyou, False)
            ' Takes the warehouse from gusrFK02_Jigyou, which the preceding FK02_Search_Jigyou
            ' call fills for gstrInpJigyou, so the blank set just above is overwritten. All three
            ' builders filter on a non-empty SoukoCd, so a freshly initialized record limits the
            ' report to this one warehouse until the caller clears it.
            SoukoCd = gusrFK02_Jigyou.SOUKO_CD  '倉庫コード
            KensyuNoFr = ""             '検収Noｆｒ
            KensyuNoTo = ""             '検収Noｔｏ
            ItemCodeFrom = ""           '品名コードＦＲ
            ItemCodeTo = ""             '品名コードＴＯ
            ItemCategoryCode1 = ""        '品区分コード１
            ItemCategoryCode2 = ""        '品区分コード２
            hyojiSeibi = enmHyojiSeibi.Unfinished        '表示整備項目
            ItemKind1 = ""              '品区分１
            ItemKind2 = ""              '品区分２
            ItemKind3 = ""              '品区分３
            ItemKind4 = ""              '品区分４
            ItemKind5 = ""              '品区分５
            Jogai_Hassei0 = True        '発生ゼロは表示しない
            Jogai_All0 = True           '全項目発生ゼロは表示しない
            SoukoKbn_Jisya = True       '倉庫区分（自社在庫）
            SoukoKbn_ZaikoNotNeed = False       '倉庫区分（自社在庫なし）
            SoukoKbn_Azuke = False      '倉庫区分（委託在庫預け）
            SoukoKbn_Azukari = False    '倉庫区分（委託在庫預り）
            KensyuKei = False           '検収計
        End Sub
    End Structure
    ''' <summary>
    ''' Returns 0 on success and -255 otherwise, with PO_ErrMsg set on every failure path including
    ''' cancellation. Tables are appended to the PO_ds passed in, one per warehouse that keeps at
    ''' least one item row, each named after that warehouse's SOUKO_RM.
    ''' </summary>
    Public Function GetData_Itiran_SoukoHin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'データ取得（倉庫・整備品 一覧表）
        '  戻り値 　     0：正 常、-255：異 常
        '  PO_ds         ：（ret）読込データセット
        '  PO_ErrMsg     ：（ret）エラー情報

        GetData_Itiran_SoukoHin = -255     '戻り値初期化
        Dim objRet As Object                '取得値
        Dim objRet2 As Object               '取得値（検収分補正）
        Dim rowSoukoWk As DataRow           '倉庫計の作業用データ行
        Dim rowListEndWk As DataRow         'リストエンドの作業用データ行
        ' decFieldValueKei holds the totals of the current warehouse and is cleared when each
        ' warehouse starts. decFieldValueSoukoEnd adds up those warehouse totals for the grand
        ' total row.
        Dim decFieldValueKei(enmFldCol.ListEnd - 1) As Decimal   '項目：計欄
        Dim decFieldValueSoukoEnd(enmFldCol.ListEnd - 1) As Decimal '項目：リストエンド欄
        Dim txtSoukoNm As String        '倉庫名称

        Dim sbSql As New System.Text.StringBuilder  'sql

        Try
            PO_ErrMsg = ""
            ' A fresh scratch set is needed because ExecuteAdapter fills named tables into it, and
            ' the four reads below rely on those names being new.
            m_dsTmp = New DataSet       '内部処理用データセット
            '---------------------------------------------------------------------------------
            For i As Integer = 0 To enmFldCol.ListEnd - 1
                decFieldValueKei(i) = 0     '計
                decFieldValueSoukoEnd(i) = 0 'リストエンド
            Next
            '---------------------------------------------------------------------------------
            '作業用データセットを準備する
            '商品マスタの読込
            If gcnnMain.ExecuteAdapter(MakeSql_Read_HinM(), m_dsTmp, "Hin") < 0 Then
                ' A negative result from ExecuteAdapter counts as failure. The four reads run in
                ' order, and the first failure leaves the function with the -255 set at entry.
                PO_ErrMsg = "読み込みに失敗しました（商品マスタ）"
                Exit Function
            End If
            '倉庫マスタの読込
            If gcnnMain.ExecuteAdapter(MakeSql_Read_SoukoM(), m_dsTmp, "Souko") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（倉庫マスタ）"
                Exit Function
            End If
            '各項目のSQLを準備し、SQL実行を行う
            If gcnnMain.ExecuteAdapter(MakeSql_Read_R31(True), m_dsTmp, "Zan") < 0 Then
                ' Zan gets one summed row per item and warehouse before the period start. Hassei
                ' gets rows for the period, split by DEN_BNR_CD and DENKU_CD. The item loop then
                ' pulls each figure out of these two tables with Compute instead of running a
                ' query per item.
                PO_ErrMsg = "読み込みに失敗しました（繰越未整備数）"
                Exit Function
            End If
            If gcnnMain.ExecuteAdapter(MakeSql_Read_R31(False), m_dsTmp, "Hassei") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（今回整備数）"
                Exit Function
            End If

            '---------------------------------------------------------------------------------
            'プログレス初期設定
            Dim ProgMax As Integer = m_dsTmp.Tables("Hin").Rows.Count * m_dsTmp.Tables("Souko").Rows.Count
            m_frmSyori.SetBarValue(ProgMax, 0, 0)
            '倉庫単位 　*************************************************
            For iSouko As Integer = 0 To m_dsTmp.Tables("Souko").Rows.Count - 1
                ' Warehouse rows arrive ordered by SOUKO_CD, so tables are added in code order.
                ' The last table, which later receives the grand total, belongs to the highest
                ' code that had rows.
                Dim strSouko As String = m_dsTmp.Tables("Souko").Rows(iSouko).Item("SOUKO_CD")  '倉庫コード
                txtSoukoNm = m_dsTmp.Tables("Souko").Rows(iSouko).Item("SOUKO_RM")  '倉庫名称
                '[初期化]
                '一覧表のためのテーブル作成
                Dim dt As DataTable = New DataTable

                ' Each warehouse gets its own new DataTable because each one becomes a separate
                ' table in PO_ds. AddColumn_Itiran must run on a table with no columns yet.
                If AddColumn_Itiran(dt, PO_ErrMsg) < 0 Then
                    Exit Function       '異常終了
                End If
                '項目：計欄をクリア
                For iFldKei As Integer = 0 To enmFldCol.ListEnd - 1
                    ' Cleared here so each warehouse total row covers only that warehouse's items.
                    decFieldValueKei(iFldKei) = 0   '計
                Next

                '商品単位************************************************
                For i0 As Integer = 0 To m_dsTmp.Tables("Hin").Rows.Count - 1
                    ' Item rows come ordered by HIN_CD, so each warehouse table lists items in
                    ' code order.
                    Dim strHin As String = m_dsTmp.Tables("Hin").Rows(i0)("HIN_CD") '品名コード
                    Dim strHinNm As String = m_dsTmp.Tables("Hin").Rows(i0)("HIN_NM")   '品名
                    Dim row As DataRow = dt.NewRow              '編集用データ行
                    '行初期設定
                    SetRowInit(dt, row)         '各項目の初期値を設定(空白・ゼロ)
                    '項目：前回残　（未整備の場合）　*******************
                    objRet = m_dsTmp.Tables("Zan").Compute("SUM(MI_SEIBI_SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "'")
                    row("ZenMiseibi") = If(IsDBNull(objRet), 0, CDec(objRet))
                    '項目：引取数量　**********************************
                    If m_Joken.hyojiSeibi = enmHyojiSeibi.Unfinished Then      '未整備の場合
                        ' In Unfinished mode, pick-up is the SUR total for DENKU_CD E10 plus the
                        ' SUR total for E14 or E16. The same E14/E16 total is also added to the
                        ' maintained column below.
                        objRet = m_dsTmp.Tables("Hassei").Compute("SUM(SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "' AND DENKU_CD = 'E10'")
                        '検収分補正
                        objRet2 = m_dsTmp.Tables("Hassei").Compute("SUM(SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "' AND (DENKU_CD = 'E14' OR DENKU_CD = 'E16')")
                        row("KensyuHik") = If(IsDBNull(objRet), 0, CDec(objRet)) + If(IsDBNull(objRet2), 0, CDec(objRet2))

                        '項目：整備数量　**********************************
                        objRet = m_dsTmp.Tables("Hassei").Compute("SUM(SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "' AND DENKU_CD = 'E15'")
                        '検収分補正
                        objRet2 = m_dsTmp.Tables("Hassei").Compute("SUM(SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "' AND (DENKU_CD = 'E14' OR DENKU_CD = 'E16')")
                        ' Because the E14/E16 amount is in both columns, it cancels out in the
                        ' remaining quantity. For example, E10 = 10, E14+E16 = 3 and E15 = 4 give
                        ' pick-up 13 and maintained 7, and their difference is still 10 - 4 = 6.
                        row("KensyuSeibiSumi") = If(IsDBNull(objRet), 0, CDec(objRet)) + If(IsDBNull(objRet2), 0, CDec(objRet2))

                    Else   '未整備以外の場合
                        '項目：整備数量　**********************************
                        objRet = m_dsTmp.Tables("Hassei").Compute("SUM(MI_SEIBI_SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "' AND DENKU_CD = 'E15'")
                        ' In Syanai modes the SQL returns SUR as 0 and the selected SYANAI_SEIBI_n
                        ' total as MI_SEIBI_SUR. Only MI_SEIBI_SUR for E15 is read, and KensyuHik
                        ' keeps the zero set by SetRowInit.
                        row("KensyuSeibiSumi") = If(IsDBNull(objRet), 0, CDec(objRet))
                    End If
                    '項目：整備終了数量　******************************
                    objRet = m_dsTmp.Tables("Hassei").Compute("SUM(MI_SEIBI_SUR)", "SOUKO_CD = '" & strSouko & "' AND HIN_CD = '" & strHin & "' AND DEN_BNR_CD = 'F'")
                    row("SeibiEnd") = If(IsDBNull(objRet), 0, CDec(objRet)) * -1
                    '項目：今回残
                    If m_Joken.hyojiSeibi = enmHyojiSeibi.Unfinished Then      '未整備
                        ' Unfinished: carry-over plus pick-up minus maintained minus finished. For
                        ' example, 2 + 13 - 7 - 1 = 7. Other modes leave pick-up out, because it
                        ' is zero there.
                        row("KonMiseibi") = CDec(row("ZenMiseibi")) + CDec(row("KensyuHik")) - CDec(row("KensyuSeibiSumi")) - CDec(row("SeibiEnd"))
                    Else
                        row("KonMiseibi") = CDec(row("ZenMiseibi")) + CDec(row("KensyuSeibiSumi")) - CDec(row("SeibiEnd"))
                    End If
                    'ゼロを非表示にする
                    '発生ゼロは表示しないにチェックされている場合、整備数,整備済数,整備完了のいずれかが０でない場合に表示する
                    If Not m_Joken.Jogai_Hassei0 OrElse CDec(row("KensyuHik")) <> 0 OrElse CDec(row("KensyuSeibiSumi")) <> 0 OrElse CDec(row("SeibiEnd")) <> 0 Then
                        '全項目発生ゼロは表示しないにチェックされている場合、いずれかが０でない場合に表示する
                        If Not m_Joken.Jogai_All0 OrElse CDec(row("KensyuHik")) <> 0 OrElse CDec(row("KensyuSeibiSumi")) <> 0 OrElse CDec(row("SeibiEnd")) <> 0 OrElse CDec(row("KonMiseibi")) <> 0 Then
                            '項目の合計
                            row("SOUKO_CD") = strSouko      '倉庫コード
                            ' KENSYU_NO is 0 in this report. Key fields are filled only for rows
                            ' that pass the filters, and a row that fails is never added, so it is
                            ' simply discarded.
                            row("KENSYU_NO") = 0            '検収_No
                            row("HIN_CD") = strHin          '品名コード
                            row("HIN_NM") = strHinNm        '品名名称
                            dt.Rows.Add(row)                'データテーブルに追加

                            '計　足し込み*************************************************
                            decFieldValueKei(enmFldCol.ZenkaiZan) += CDec(row("ZenMiseibi"))   '前回残
                            decFieldValueKei(enmFldCol.HikitoriSur) += CDec(row("KensyuHik"))  '届受数:名号名計　足し込み
                            decFieldValueKei(enmFldCol.SeibiSumiSur) += CDec(row("KensyuSeibiSumi"))   '整備済数
                            decFieldValueKei(enmFldCol.SeibiEndSur) += CDec(row("SeibiEnd"))          '整備完了数
                            decFieldValueKei(enmFldCol.KonkaiZan) += CDec(row("KonMiseibi"))          '今回残：
                        End If
                    End If
                    '進捗バー進行
                    '****************************************************************
                    '通常はMys_ﾌﾟﾛｸﾞﾚｽﾊﾞｰ.ｶｳﾝﾄｱｯﾌﾟ（）を使用するものだったが、
                    'ここでは、Createtの引数がろくに説明もなく処理的にも繋がりを想像するのが
                    'やっかいなためCreatetは使用せず直接メインフォームのオブジェクトを操作
                    'することですます
                    '****************************************************************
                    m_frmSyori.CountUp(0)
                    '進捗バーの表示を更新
                    Application.DoEvents()
                    ' DoEvents just above lets the form repaint and register a Cancel click, so
                    ' cancelling takes effect at the next item. The function returns -255 with the
                    ' message, and any warehouse tables already added stay in PO_ds.
                    If m_frmSyori.CancelClicked = True Then     'キャンセルクリックフラグがたってる時
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function       '処理中止
                    End If

                Next i0
                '**************************************************************************
                If dt.Rows.Count > 0 Then   '上記１覧表へのデータセットが行われた場合
                    '倉庫計行作成
                    rowSoukoWk = dt.NewRow              '計用データ行
                    '行初期設定
                    SetRowInit(dt, rowSoukoWk)         '各項目の初期値を設定(空白・ゼロ)
                    ' A warehouse with no surviving item rows gets no total row and no table, and
                    ' adds nothing to the grand total.
                    rowSoukoWk("SOUKO_CD") = strSouko      '倉庫コード
                    rowSoukoWk("KENSYU_NO") = 0             '検収_No
                    ' The total row is labelled only through HIN_NM; HIN_CD keeps the empty string
                    ' set by SetRowInit.
                    rowSoukoWk("HIN_NM") = "＊ " & txtSoukoNm & "計 ＊"     '品名名称
                    '項目：前回残
                    rowSoukoWk("ZenMiseibi") = decFieldValueKei(enmFldCol.ZenkaiZan)     '倉庫計 前回残　足し込み
                    '項目：引取数量
                    rowSoukoWk("KensyuHik") = decFieldValueKei(enmFldCol.HikitoriSur)       '届受数:倉庫計　足し込み
                    '項目：整備済数量
                    rowSoukoWk("KensyuSeibiSumi") = decFieldValueKei(enmFldCol.SeibiSumiSur)    '整備済数:倉庫計　足し込み
                    '項目：　整備完了数量
                    rowSoukoWk("SeibiEnd") = decFieldValueKei(enmFldCol.SeibiEndSur)       '整備完了数:倉庫計　足し込み
                    '項目：今回未整備
                    rowSoukoWk("KonMiseibi") = decFieldValueKei(enmFldCol.KonkaiZan)       '今回残:倉庫計　足し込み
                    dt.Rows.Add(rowSoukoWk)                 'データテーブルに追加
                    ' DataSet table names must be unique. If two warehouses with rows share the
                    ' same SOUKO_RM, Tables.Add throws DuplicateNameException, and the Catch
                    ' returns -255.
                    dt.TableName = txtSoukoNm           'データテーブルの名称にtxtSoukoNmの名称をセット
                    PO_ds.Tables.Add(dt)                '帳票出力用テーブルに追加
                    '列終端　足し込み（リストエンドも印刷の関係で同じく形式に合わせます）
                    decFieldValueSoukoEnd(enmFldCol.ZenkaiZan) += decFieldValueKei(enmFldCol.ZenkaiZan)
                    decFieldValueSoukoEnd(enmFldCol.HikitoriSur) += decFieldValueKei(enmFldCol.HikitoriSur)
                    decFieldValueSoukoEnd(enmFldCol.SeibiSumiSur) += decFieldValueKei(enmFldCol.SeibiSumiSur)
                    decFieldValueSoukoEnd(enmFldCol.SeibiEndSur) += decFieldValueKei(enmFldCol.SeibiEndSur)
                    decFieldValueSoukoEnd(enmFldCol.KonkaiZan) += decFieldValueKei(enmFldCol.KonkaiZan)
                End If
            Next iSouko
            '******************************************************************************

            If PO_ds.Tables.Count > 0 Then  '倉庫単位の１覧表が存在する場合
                'リストエンド行　ウォークテーブルの作成
                rowListEndWk = PO_ds.Tables(PO_ds.Tables.Count - 1).NewRow
                ' The grand total row is built against, and later added to, the last table in
                ' PO_ds. That makes it the final row after the last warehouse's total row. The
                ' Count check above counts every table in PO_ds, including any that were present
                ' before the call.
                Dim dtWk As DataTable
                dtWk = PO_ds.Tables(PO_ds.Tables.Count - 1)
                SetRowInit(dtWk, rowListEndWk)  '各項目にデフォルト値をセット（空白・ゼロ）
                rowListEndWk("SOUKO_CD") = ""               '倉庫_ｺｰﾄﾞ
                ' The grand total label is built from gstrKaiRyk, while the warehouse total rows
                ' use each warehouse's name.
                rowListEndWk("HIN_NM") = "＊ " & gstrKaiRyk & "計 ＊"     '品名_名称
                '項目：前回残
                rowListEndWk("ZenMiseibi") = decFieldValueSoukoEnd(enmFldCol.ZenkaiZan)   '列終端計（今回残）データ行
                '項目：引取数量
                rowListEndWk("KensyuHik") = decFieldValueSoukoEnd(enmFldCol.HikitoriSur)      '届_受_数:列終端計 足し込み
                '項目：整備済数量
                rowListEndWk("KensyuSeibiSumi") = decFieldValueSoukoEnd(enmFldCol.SeibiSumiSur)   '整_備_済:列終端計 足し込み
                '項目：　整備完了数量
                rowListEndWk("SeibiEnd") = decFieldValueSoukoEnd(enmFldCol.SeibiEndSur)      '整_備_完_了_数:列終端計　足し込み
                '項目：今回未整備
                rowListEndWk("KonMiseibi") = decFieldValueSoukoEnd(enmFldCol.KonkaiZan)      '今_回_残:列終端計　足し込み
                ' Added after the loop so the grand total is the very last row the report prints.
                PO_ds.Tables(PO_ds.Tables.Count - 1).Rows.Add(rowListEndWk)       'データテーブルに追加
            End If
            '----------------------------------------------------------------------------
            '実行結果セット
            GetData_Itiran_SoukoHin = 0      '成　功
        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0. The error text therefore
            ' carries the exception message followed by this function's declaring type and name,
            ' and the return value stays -255.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                    sf.GetMethod.Name
            Exit Function           '異　常
        End Try
    End Function
    ''' <summary>
    ''' Builds one table appended to PO_ds: kept inspection detail rows in KENSYU_NO then
    ''' KENSYU_MEI_SEQ order, optional per-number total rows, and a grand total row that is added
    ''' even when no detail row survives. Returns 0 on success and -255 on failure, with PO_ErrMsg
    ''' set.
    ''' </summary>
    Public Function GetData_Itiran_KensyuHin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'データ取得（検収・整備品 一覧表）
        '  戻り値 　     0：正 常、-255：異 常
        '  PO_ds         ：（ret）読込データセット
        '  PO_ErrMsg     ：（ret）エラー情報

        GetData_Itiran_KensyuHin = -255      '戻り値初期化
        Dim sbSql As New System.Text.StringBuilder
        ' decFieldValueKei holds the totals of the current inspection number and is cleared after
        ' each break row. decFieldValueKaiEnd accumulates the whole report for the grand total.
        Dim decFieldValueKei(enmFldCol.ListEnd - 1) As Decimal   '項目：計欄
        Dim decFieldValueKaiEnd(enmFldCol.ListEnd - 1) As Decimal '項目：リストエンド欄
        Try
            PO_ErrMsg = ""
            m_dsTmp = New DataSet                   '内部処理用データセット
            '-----------------------------------------------------------
            '項目列の総数初期化
            For i As Integer = 0 To enmFldCol.ListEnd - 1
                decFieldValueKei(i) = 0         '計
                decFieldValueKaiEnd(i) = 0      'リストエンド
            Next
            '作業用データセットを準備する
            'm_dsTmpのデータセット追加
            '   データセットテーブル名称　"KenSeb"となる
            If gcnnMain.ExecuteAdapter(MakeSql_Read_KensyuSeibi(), m_dsTmp, "KenSeb") < 0 Then
                PO_ErrMsg = "読み込みに失敗しました（検収・整備完了データ）"
                Exit Function
            End If

            'プログレス初期設定
            Dim ProgMax As Integer
            ' The bar is sized to the number of joined detail rows returned by
            ' MakeSql_Read_KensyuSeibi.
            ProgMax = m_dsTmp.Tables("KenSeb").Rows.Count
            m_frmSyori.SetBarValue(ProgMax, 0, 0)
            '--------------------------------------------
            '検収＋整備品データの編集
            '一覧表のため準備
            Dim dt As DataTable = New DataTable
            If AddColumn_Itiran(dt, PO_ErrMsg) < 0 Then
                Exit Function           '異常終了
            End If
            '-------------------------------------------------------
            Dim iKensyuNo As Integer = 0     '検収No記憶エリア
            Dim strSouko As String = ""    '保管場所記憶エリア
            Dim strHin As String = ""      '品名コード記憶エリア
            Dim strHinNm As String = ""    '品名記憶エリア
            Dim bZeroFlg As Boolean = False      'True=ゼロである
            For i As Integer = 0 To m_dsTmp.Tables("KenSeb").Rows.Count - 1
                Dim row1 As DataRow = m_dsTmp.Tables("KenSeb").Rows(i)
                Dim row As DataRow      '編集用データ行
                '検収_No:計*******************************************
                If m_Joken.KensyuKei = True Then    '検収No計までだす
                    If i <> 0 Then
                        '今回の検収Noと、１行前の検収Noと相違ある場合
                        If iKensyuNo <> CInt(row1("KENSYU_NO")) Then
                            ' Skips the total row when the previous row was hidden and the last
                            ' row in dt does not carry the previous number, meaning no row of that
                            ' number was shown. Total rows carry KENSYU_NO 0 from SetRowInit, so
                            ' after number 5's total, an all-hidden number 6 finds 0 and gets no
                            ' total. No clear is needed on this path because hidden rows never add
                            ' to the array.
                            If bZeroFlg AndAlso (dt.Rows.Count = 0 OrElse CInt(dt.Rows(dt.Rows.Count - 1)("KENSYU_NO")) <> iKensyuNo) Then            '０だけの検収ならば対象外とする
                            Else
                                '検収Noブレイク行を編集する
                                Dim rowWk As DataRow    '計用データ行
                                rowWk = dt.NewRow
                                SetRowInit(dt, rowWk)   '各項目にデフォルト値をセット（空白・ゼロ）
                                rowWk("SOUKO_CD") = ""              '保管場所
                                ' The label text includes the inspection number of the group just
                                ' finished, which is still held in iKensyuNo because it is only
                                ' updated below.
                                rowWk("HIN_NM") = "＊ 検収No:" & iKensyuNo & "  計 ＊"  '検収No文字列+計を結合
                                rowWk("ZenMiseibi") = decFieldValueKei(enmFldCol.ZenkaiZan)          '倉庫計 前回残　足し込み
                                rowWk("KensyuHik") = decFieldValueKei(enmFldCol.HikitoriSur)          '届受数:名号名計　足し込み
                                rowWk("KensyuSeibiSumi") = decFieldValueKei(enmFldCol.SeibiSumiSur)  '整備済数
                                rowWk("SeibiEnd") = decFieldValueKei(enmFldCol.SeibiEndSur)    '整備完了数
                                rowWk("KonMiseibi") = decFieldValueKei(enmFldCol.KonkaiZan)  '今回残：
                                '計行を１行出力した為、明細表に最終行出力をおこなうこと
                                dt.Rows.Add(rowWk)      'データテーブルに追加
                                ' Clears the per-number totals only after their break row is
                                ' written, so the next number starts from zero.
                                Array.Clear(decFieldValueKei, 0, decFieldValueKei.Length)  '配列をゼロクリア
                            End If
                        End If
                    End If
                End If
                ' These are stored before the zero filters run, so iKensyuNo holds the current
                ' number even for a hidden row, and the next row's break test compares against the
                ' right number.
                strSouko = row1("SOUKO_CD")     '倉庫ｺｰﾄﾞ
                strHin = row1("HIN_CD")         '品名ｺｰﾄﾞ
                strHinNm = row1("HIN_NM1")      '品名名称
                iKensyuNo = row1("KENSYU_NO")   '検収No
                'データ部　出力まで
                row = dt.NewRow '編集用データ行
                '行初期設定
                SetRowInit(dt, row)         '各項目の初期値を設定(空白・ゼロ)
                bZeroFlg = False    'ゼロだけではない
                '項目：前回残（検収・整備完了では常にゼロ） ********************
                '項目：引取数　*************************************************
                '項目：整備数量　***********************************************
                '項目：整備終了現在　*******************************************
                row("ZenMiseibi") = 0
                ' Fills pick-up, maintained, finished and remaining for the selected mode. Every
                ' mode writes all four columns, because the zero filters and totals below read
                ' them.
                Select Case m_Joken.hyojiSeibi
                    ' Pick-up is SUR minus MESSON_SUR minus ZENSON_SUR, and the finished column
                    ' takes SB_SUR, the period's maintenance total (0 when none, through ISNULL).
                    ' For example, SUR 10, MESSON 1, ZENSON 0, SEIBI_SUMI 4 and SB 2 give 9, 4, 2
                    ' and remaining 3.
                    Case enmHyojiSeibi.Unfinished            '未整備時
                        '≪未整備には整備済み分も含められている事に注意≫
                        '整備数
                        row("KensyuHik") = CDec(row1("SUR")) - CDec(row1("MESSON_SUR")) - CDec(row1("ZENSON_SUR"))
                        '整備済数量
                        row("KensyuSeibiSumi") = CDec(row1("SEIBI_SUMI_SUR"))
                        '整備中数量
                        row("SeibiEnd") = CDec(row1("SB_SUR"))
                        '未整備数量
                        row("KonMiseibi") = CDec(row("KensyuHik")) - CDec(row("KensyuSeibiSumi")) - CDec(row("SeibiEnd"))
                    ' Syanai modes leave pick-up at 0 and compute remaining as the inspected
                    ' SYANAI_SEIBI_n quantity minus the period's maintenance total for the same
                    ' column. For example, 6 - 2 = 4.
                    Case enmHyojiSeibi.Syanai1        '車内整備１時
                        '整備数
                        row("KensyuHik") = 0
                        '整備済数量
                        row("KensyuSeibiSumi") = CDec(row1("SYANAI_SEIBI_1_SUR"))
                        '整備中数量
                        row("SeibiEnd") = CDec(row1("SB_SYANAI_SEIBI_1_SUR"))
                        '未整備数量
                        row("KonMiseibi") = CDec(row("KensyuSeibiSumi")) - CDec(row("SeibiEnd"))
                    Case enmHyojiSeibi.Syanai2        '車内整備２時
                        '整備数
                        row("KensyuHik") = 0
                        '整備済数量
                        row("KensyuSeibiSumi") = CDec(row1("SYANAI_SEIBI_2_SUR"))
                        '整備中数量
                        row("SeibiEnd") = CDec(row1("SB_SYANAI_SEIBI_2_SUR"))
                        '未整備数量
                        row("KonMiseibi") = CDec(row("KensyuSeibiSumi")) - CDec(row("SeibiEnd"))
                    Case enmHyojiSeibi.Syanai3        '車内整備３時
                        '整備数
                        row("KensyuHik") = 0
                        '整備済数量
                        row("KensyuSeibiSumi") = CDec(row1("SYANAI_SEIBI_3_SUR"))
                        '整備中数量
                        row("SeibiEnd") = CDec(row1("SB_SYANAI_SEIBI_3_SUR"))
                        '未整備数量
                        row("KonMiseibi") = CDec(row("KensyuSeibiSumi")) - CDec(row("SeibiEnd"))
                    ' Any mode other than the four handled ones ends the function with -255 and
                    ' this message, before any table is added to PO_ds.
                    Case Else
                        PO_ErrMsg = "表示整備項目に不正な値が指定されています"
                        Exit Function
                End Select
                'ゼロを非表示にする
                If m_Joken.Jogai_Hassei0 Then       '発生ゼロは表示しないにチェックされている場合
                    '整備数,整備済数,整備完了のいずれかが０でない場合に表示する
                    If CDec(row("KensyuHik")) = 0 AndAlso CDec(row("KensyuSeibiSumi")) = 0 AndAlso
                    CDec(row("SeibiEnd")) = 0 Then
                        ' The flag tells the next break test that this number ended on a hidden
                        ' row. Continue For skips the detail add and both total accumulations.
                        bZeroFlg = True
                        Continue For       '何もせず表示しない
                    End If
                End If
                ' Checked separately after the first filter, so either enabled filter alone can
                ' drop the row.
                If m_Joken.Jogai_All0 Then     '全項目発生ゼロは表示しないにチェックされている場合
                    If CDec(row("KensyuHik")) = 0 AndAlso CDec(row("KensyuSeibiSumi")) = 0 AndAlso
                        CDec(row("SeibiEnd")) = 0 AndAlso CDec(row("KonMiseibi")) = 0 Then
                        bZeroFlg = True
                        Continue For       '何もせず表示しない
                    End If
                End If
                '項目の編集
                row("SOUKO_CD") = strSouko   '倉庫コード
                ' The break test at the next number change reads this KENSYU_NO from the last row
                ' of dt.
                row("KENSYU_NO") = iKensyuNo        '検収No
                row("HIN_CD") = strHin              '品名コード
                row("HIN_NM") = strHinNm            '品名名称
                dt.Rows.Add(row)                    'データテーブルに追加
                '****************************************************************
                '計の計算項目　キーブレイク編****************************************
                decFieldValueKei(enmFldCol.ZenkaiZan) += 0 '前回残:検収No計。JOINした為読込時一行にしか
                '出現しないため0固定とする
                decFieldValueKei(enmFldCol.HikitoriSur) += CDec(row("KensyuHik"))          '届受数:検収No計　足し込み
                ' Only rows that reached dt.Rows.Add get here, so the per-number totals and the
                ' grand total equal the sums of the visible detail rows.
                decFieldValueKei(enmFldCol.SeibiSumiSur) += CDec(row("KensyuSeibiSumi"))  '整備済数　検収No計
                decFieldValueKei(enmFldCol.SeibiEndSur) += CDec(row("SeibiEnd"))        '整備完了数　検収No計
                decFieldValueKei(enmFldCol.KonkaiZan) += CDec(row("KonMiseibi"))          '今回残：検収No計
                '列終端の計算項目　*********************************************
                decFieldValueKaiEnd(enmFldCol.ZenkaiZan) += 0     '前回残
                '届受数　計足し込み
                decFieldValueKaiEnd(enmFldCol.HikitoriSur) += CDec(row("KensyuHik"))
                '整備済数量　計足し込み
                decFieldValueKaiEnd(enmFldCol.SeibiSumiSur) += CDec(row("KensyuSeibiSumi"))
                '整備完了数量　計足し込み
                decFieldValueKaiEnd(enmFldCol.SeibiEndSur) += CDec(row("SeibiEnd"))
                '今回未整備　計足し込み
                decFieldValueKaiEnd(enmFldCol.KonkaiZan) += CDec(row("KonMiseibi"))
            Next i
            '最終検収Noの計を計算する
            If (m_Joken.KensyuKei = True) And (iKensyuNo <> 0) Then ' 検収Noの明細が存在し、検収計を表示
                ' Closes the last group, which the in-loop break test cannot reach because no
                ' later number follows it. If no row was read, iKensyuNo stays 0 and no total row
                ' is added.
                Dim rowWk As DataRow    '計用データ行
                rowWk = dt.NewRow
                SetRowInit(dt, rowWk)   '各項目にデフォルト値をセット（空白・ゼロ）
                rowWk("SOUKO_CD") = ""              '保管場所
                rowWk("HIN_NM") = "＊ 検収No:" & iKensyuNo & "  計 ＊"  '検収No文字列+計を結合
                rowWk("ZenMiseibi") = decFieldValueKei(enmFldCol.ZenkaiZan)          '倉庫計 前回残　足し込み
                rowWk("KensyuHik") = decFieldValueKei(enmFldCol.HikitoriSur)          '届受数:名号名計　足し込み
                rowWk("KensyuSeibiSumi") = decFieldValueKei(enmFldCol.SeibiSumiSur)  '整備済数
                rowWk("SeibiEnd") = decFieldValueKei(enmFldCol.SeibiEndSur)    '整備完了数
                rowWk("KonMiseibi") = decFieldValueKei(enmFldCol.KonkaiZan)  '今回残：
                dt.Rows.Add(rowWk)      'データテーブルに追加
            End If
            'リストエンドの編集**********************************************************
            Dim rowListEndWk As DataRow       'リストエンド行　ウォークテーブルの作成
            ' Added unconditionally, so the table always holds at least this row and PO_ds always
            ' gains one table on success.
            rowListEndWk = dt.NewRow
            SetRowInit(dt, rowListEndWk)  '各項目にデフォルト値をセット（空白・ゼロ）
            rowListEndWk("SOUKO_CD") = ""       '倉庫_ｺｰﾄﾞ
            rowListEndWk("HIN_NM") = "＊ " & gstrKaiRyk & "計 ＊"   '品名_名称
            '項目：前回残
            rowListEndWk("ZenMiseibi") = decFieldValueKaiEnd(enmFldCol.ZenkaiZan)   '列終端計（今回残）データ行
            '項目：引取数量
            rowListEndWk("KensyuHik") = decFieldValueKaiEnd(enmFldCol.HikitoriSur)      '届_受_数:列終端計 足し込み
            '項目：整備済数量
            rowListEndWk("KensyuSeibiSumi") = decFieldValueKaiEnd(enmFldCol.SeibiSumiSur)   '整_備_済:列終端計 足し込み
            '項目：　整備完了数量
            rowListEndWk("SeibiEnd") = decFieldValueKaiEnd(enmFldCol.SeibiEndSur)      '整_備_完_了_数:列終端計　足し込み
            '項目：今回未整備
            rowListEndWk("KonMiseibi") = decFieldValueKaiEnd(enmFldCol.KonkaiZan)      '今_回_残:列終端計　足し込み
            dt.Rows.Add(rowListEndWk)       'データテーブルに追加
            ' The table is added only after all its rows are built, so a failure inside the loop
            ' leaves PO_ds without a partial table.
            PO_ds.Tables.Add(dt)        '帳票出力用テーブルに追加

            '実行結果セット
            GetData_Itiran_KensyuHin = 0      '成　功
        Catch ex As Exception
            ' Same reporting as the warehouse variant: the exception text followed by this
            ' method's declaring type and name, and the return value stays -255.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                    sf.GetMethod.Name
            Exit Function           '異　常
        End Try
    End Function

    '-------------------------------------------------------
    ' 機能：一覧帳票用データテーブルに列を作成する
    ' 戻値：0  = 正常終了
    '      -255  = 作成失敗
    Private Function AddColumn_Itiran(ByRef PO_dt As DataTable,
                                      ByRef PO_ErrMsg As String) As Integer
        'データテーブルに列を作成する
        '受け取り仮引数：PO_dt As DataTable -
        '               　（ret）一覧帳票用テーブル定義
        '               : PO_ErrMsg - （ret）エラー情報
        '戻値：0  = 正常終了
        '      -255  = 作成失敗
        AddColumn_Itiran = -255      '失敗で初期化
        Try
            PO_ErrMsg = ""
            ' Both GetData_ functions write these column names. The three types used (String,
            ' Integer, Decimal) are exactly the ones SetRowInit recognizes, so every cell gets a
            ' blank or zero default. Adding an existing column name throws, which the Catch turns
            ' into -255, so callers pass a new table.
            PO_dt.Columns.Add("SOUKO_CD", GetType(String))      '倉庫コード
            PO_dt.Columns.Add("KENSYU_NO", GetType(Integer))       '検収_No
            PO_dt.Columns.Add("HIN_CD", GetType(String))        '商品コード
            PO_dt.Columns.Add("HIN_NM", GetType(String))        '商品名称
            PO_dt.Columns.Add("ZenMiseibi", GetType(Decimal))   '前回残
            PO_dt.Columns.Add("KensyuHik", GetType(Decimal))    '引取数量
            PO_dt.Columns.Add("KensyuSeibiSumi", GetType(Decimal))         '整備済数
            PO_dt.Columns.Add("SeibiEnd", GetType(Decimal))         '整備完了数
            PO_dt.Columns.Add("KonMiseibi", GetType(Decimal))   '今回残
            '--------------------------------
            AddColumn_Itiran = 0       '成功
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                    sf.GetMethod.Name
            Exit Function       '異常
        End Try
    End Function
    ''' <summary>
    ''' Each optional filter ends in AND, and the fixed ZAIKO_YOUHI and KAISYA_CD conditions that
    ''' always follow close the WHERE clause, so any combination of filters yields valid SQL.
    ''' </summary>
    Private Function MakeSql_Read_HinM() As String
        '********************************************************
        ' 機能：（商品マスタから読む）    【コードの略称取得】
        ' 戻値：SQL分
        ' 機能説明：（M52_HINから読込）
        '********************************************************
        Dim sbSql As New System.Text.StringBuilder
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" M52.HIN_CD, ")
        sbSql.AppendLine(" M52.HIN_NM ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" M52_HIN AS M52 ")
        sbSql.AppendLine("WHERE ")
        '***********************************************************************************
        If m_Joken.ItemCodeFrom <> "" Then    '品名コード（自）の指定がある場合
            ' Code ranges are inclusive at both ends. User-entered values pass through
            ' EscapeSqlText, so a value like O'X is written as O''X inside the literal.
            sbSql.AppendLine(" M52.HIN_CD >= '" & EscapeSqlText(m_Joken.ItemCodeFrom) & "' AND")
        End If
        If m_Joken.ItemCodeTo <> "" Then    '品名コード（至）の指定がある場合
            sbSql.AppendLine(" M52.HIN_CD <= '" & EscapeSqlText(m_Joken.ItemCodeTo) & "' AND")
        End If
        If m_Joken.ItemCategoryCode1 <> "" Then    '品区分コード１の指定がある場合
            sbSql.AppendLine(" M52.HIN_BNR_CD1 = '" & EscapeSqlText(m_Joken.ItemCategoryCode1) & "' AND")
        End If
        If m_Joken.ItemCategoryCode2 <> "" Then    '品区分コード２の指定がある場合
            sbSql.AppendLine(" M52.HIN_BNR_CD2 = '" & EscapeSqlText(m_Joken.ItemCategoryCode2) & "' AND")
        End If
        If m_Joken.ItemKind1 <> "" Then    '品区分１の指定がある場合
            sbSql.AppendLine(" M52.HIN_KBN1 = '" & EscapeSqlText(m_Joken.ItemKind1) & "' AND")
        End If
        If m_Joken.ItemKind2 <> "" Then    '品区分２の指定がある場合
            sbSql.AppendLine(" M52.HIN_KBN2 = '" & EscapeSqlText(m_Joken.ItemKind2) & "' AND")
        End If
        If m_Joken.ItemKind3 <> "" Then    '品区分３の指定がある場合
            sbSql.AppendLine(" M52.HIN_KBN3 = '" & EscapeSqlText(m_Joken.ItemKind3) & "' AND")
        End If
        If m_Joken.ItemKind4 <> "" Then    '品区分４の指定がある場合
            sbSql.AppendLine(" M52.HIN_KBN4 = '" & EscapeSqlText(m_Joken.ItemKind4) & "' AND")
        End If
        If m_Joken.ItemKind5 <> "" Then    '品区分５の指定がある場合
            sbSql.AppendLine(" M52.HIN_KBN5 = '" & EscapeSqlText(m_Joken.ItemKind5) & "' AND")
        End If
        '***********************************************************************************
        '在庫用品
        sbSql.AppendLine(" M52.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")
        sbSql.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "'")    '自社コード
        sbSql.AppendLine("ORDER BY ")
        ' This ordering fixes the order of item rows in every warehouse table.
        sbSql.AppendLine(" M52.HIN_CD ASC ")    '品コード順
        Return sbSql.ToString
    End Function
    ''' <summary>
    ''' Returns the warehouse code and name for the selected warehouse and categories, ordered by
    ''' code. The order decides the table order in the warehouse report.
    ''' </summary>
    Public Function MakeSql_Read_SoukoM() As String
        '********************************************************
        ' 機能：（倉庫マスタから読む）    【コードの略称取得】
        ' 戻値：SQL分
        ' 機能説明：（M50_SOUKOから読込）
        '********************************************************
        Dim sbSql As New System.Text.StringBuilder
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" M50.SOUKO_CD, ")
        sbSql.AppendLine(" M50.SOUKO_RM ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" M50_SOUKO AS M50 ")
        sbSql.AppendLine("WHERE ")
        '***********************************************************************************
        If m_Joken.SoukoCd <> "" Then     '倉庫コードの記載がある場合
            sbSql.AppendLine(" M50.SOUKO_CD = '" & EscapeSqlText(m_Joken.SoukoCd) & "' AND")
        End If
        ' Skipped when all four flags are True, since every category would match. Otherwise the
        ' True ones are joined with OR and wrapped in parentheses. For example, Jisya and Azuke
        ' give ( SOUKO_KBN = Jisya OR SOUKO_KBN = Azuke ) AND.
        If m_Joken.SoukoKbn_Jisya = False OrElse m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
            m_Joken.SoukoKbn_Azuke = False OrElse m_Joken.SoukoKbn_Azukari = False Then   '全てがチェックされているのではない場合
            '倉庫区分

            Dim sbWk As New System.Text.StringBuilder
            sbWk.Length = 0
            If m_Joken.SoukoKbn_Jisya = True Then   '倉庫区分（自社在庫）
                ' Concatenating the enum with & writes its underlying numeric value into the SQL.
                sbWk.AppendLine(" M50.SOUKO_KBN = " & genmSoukoKbn.Jisya & " ")   '自社在庫
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed = True Then   '倉庫区分（自社在庫なし）
                ' sbWk stays empty until the first term is appended, so OR goes only before the
                ' second and later terms.
                If sbWk.Length <> 0 Then sbWk.Append(" OR ")
                sbWk.AppendLine(" M50.SOUKO_KBN = " & genmSoukoKbn.ZaikoNotNeed & " ")   '自社在庫なし
            End If
            If m_Joken.SoukoKbn_Azuke = True Then       '倉庫区分（委託在庫預け）
                If sbWk.Length <> 0 Then sbWk.Append(" OR ")
                sbWk.AppendLine(" M50.SOUKO_KBN = " & genmSoukoKbn.Azuke & " ")   '委託在庫預け
            End If
            '倉庫区分（委託在庫預り）
            If m_Joken.SoukoKbn_Azukari = True Then
                If sbWk.Length <> 0 Then sbWk.Append(" OR ")
                sbWk.AppendLine(" M50.SOUKO_KBN = " & genmSoukoKbn.Azukari & " ")
            End If
            ' With all four flags False, sbWk is empty and nothing is appended, so warehouses of
            ' every category are read.
            If sbWk.Length <> 0 Then sbSql.Append("(" & sbWk.ToString & ") AND")
        End If
        '***********************************************************************************
        '自業者コード
        sbSql.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "'")    '自社コード
        sbSql.AppendLine("ORDER BY ")
        ' The code order here becomes the table order in PO_ds, and so decides which table
        ' receives the grand total row.
        sbSql.AppendLine(" M50.SOUKO_CD ")    '倉庫コード順
        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' With PI_isGetZan True, returns one summed row per item and warehouse from
    ''' gunyZAIKO_KAISI_YMD up to, but not including, KikanFr. With False, returns rows for KikanFr
    ''' through KikanTo inclusive, split further by DEN_BNR_CD and DENKU_CD so the caller can filter
    ''' them with Compute.
    ''' </summary>
    Public Function MakeSql_Read_R31(ByVal PI_isGetZan As Boolean) As String
        '********************************************************
        ' 機能：（倉庫品データR31から読む）   【繰越前期在庫】
        '               【今回使用__検収分をグルーピング】
        ' 引数：PI_isGetZan - True = 繰越前期在庫のSQLを返す
        ' 戻値：SQL分
        ' 機能説明：（R31_SOUKO_HINから読込）
        ' 備考：（繰越前期在庫の変数について）
        '       例：１月度一覧表をだしたい場合
        '       当期繰越数量（D01_2_JUCYU_JISEKI.JUCYU_ZAN_SUR）は、３ヶ月前のデータからしか
        '       とれないため本処理は使用せず、倉庫品データから1月以前のデータを集計し
        '       繰越前期在庫数量に設定する
        '********************************************************
        Dim sbSql As New System.Text.StringBuilder
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" R31.SOUKO_CD, ")
        sbSql.AppendLine(" R31.HIN_CD, ")
        ' DEN_BNR_CD and DENKU_CD are selected only in the period query, because only that query
        ' groups by them, and a selected column must be in the GROUP BY.
        If PI_isGetZan Then
            '前期繰越未整備数取得SQL
        Else
            sbSql.AppendLine(" R31.DEN_BNR_CD, ")          '伝票部分コード
            sbSql.AppendLine(" R31.DENKU_CD, ")           '伝区コード
        End If
        '***********************************************************************************
        Select Case m_Joken.hyojiSeibi
            ' Syanai modes return a constant 0 as SUR and the chosen SYANAI_SEIBI_n total under
            ' the name MI_SEIBI_SUR. Keeping the same column names lets the same Compute
            ' expressions work in every mode.
            Case enmHyojiSeibi.Syanai1           '車内整備１
                sbSql.AppendLine(" 0 AS SUR, ")
                sbSql.AppendLine(" SUM(R31.SYANAI_SEIBI_1_SUR) AS MI_SEIBI_SUR ")
            Case enmHyojiSeibi.Syanai2           '車内整備２
                sbSql.AppendLine(" 0 AS SUR, ")
                sbSql.AppendLine(" SUM(R31.SYANAI_SEIBI_2_SUR) AS MI_SEIBI_SUR ")
            Case enmHyojiSeibi.Syanai3           '車内整備３
                sbSql.AppendLine(" 0 AS SUR, ")
                sbSql.AppendLine(" SUM(R31.SYANAI_SEIBI_3_SUR) AS MI_SEIBI_SUR ")
            Case Else                            '未整備
                sbSql.AppendLine(" SUM(R31.SUR) AS SUR, ")
                sbSql.AppendLine(" SUM(R31.MI_SEIBI_SUR) AS MI_SEIBI_SUR ")
        End Select
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" R31_SOUKO_HIN AS R31 ")
        sbSql.AppendLine("WHERE ")
        '***********************************************************************************
        sbSql.AppendLine(" (R31.DEN_BNR_CD = '' OR ")
        ' Rows whose DEN_BNR_CD is not blank, E or F are excluded from both the carry-over and the
        ' period reads.
        sbSql.AppendLine("  R31.DEN_BNR_CD = 'E' OR ")
        sbSql.AppendLine("  R31.DEN_BNR_CD = 'F')  AND ")
        '日付範囲指定　繰越前期在庫を計算する場合
        If PI_isGetZan Then
            ' A<=日付<Bまで、Aは在庫開始日、Bは期間（自）
            '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
            sbSql.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND")
            ' KikanFr is excluded here (<) and included in the period read (>=), so each day is
            ' counted in exactly one of the two reads. Dates go in as quoted literals, so KikanFr
            ' and KikanTo must use the same format as INOUT_YMD.
            sbSql.AppendLine(" R31.INOUT_YMD < '" & EscapeSqlText(m_Joken.KikanFr) & "' AND")
        Else
            '日付範囲指定　選択期間
            '－－－－－－－－－－－－－－－－－－－－－－
            sbSql.AppendLine(" R31.INOUT_YMD >= '" & EscapeSqlText(m_Joken.KikanFr) & "' AND")
            ' The period end is inclusive, matching the inclusive KensyuYMD and SEIBI_YMD ranges
            ' in MakeSql_Read_KensyuSeibi.
            sbSql.AppendLine(" R31.INOUT_YMD <= '" & EscapeSqlText(m_Joken.KikanTo) & "' AND")
        End If
        '----------------------------------------------------------------------------------
        '項目の指定の追加********************************************************************
        If m_Joken.SoukoCd.Trim <> "" Then      '倉庫指定が入っている場合
            ' Because the test above trims SoukoCd, a warehouse code made only of spaces adds no
            ' warehouse condition here.
            sbSql.AppendLine(" R31.SOUKO_CD = '" & EscapeSqlText(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.ItemCodeFrom <> "" Then            '品名ｺｰﾄﾞ（自）が入っている場合
            sbSql.AppendLine(" R31.HIN_CD >= '" & EscapeSqlText(m_Joken.ItemCodeFrom) & "' AND")
        End If
        If m_Joken.ItemCodeTo <> "" Then            '品名ｺｰﾄﾞ（至）が入っている場合
            sbSql.AppendLine(" R31.HIN_CD <= '" & EscapeSqlText(m_Joken.ItemCodeTo) & "' AND")
        End If
        ' Always the last condition, with no trailing AND, so it closes whatever optional
        ' conditions came before it.
        sbSql.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "'")    '自社コード
        '***********************************************************************************
        'GROUP文の追加************************************************************************
        If PI_isGetZan Then
            ' The carry-over is grouped only by item and warehouse, which yields one row per pair;
            ' the caller sums it again with Compute, and the result is the same.
            sbSql.AppendLine("GROUP BY ")
            sbSql.AppendLine(" R31.HIN_CD, R31.SOUKO_CD ") '品名単位、倉庫単位に集計する
        Else
            sbSql.AppendLine("GROUP BY ")
            ' Grouping by the two slip codes keeps each DENKU_CD and DEN_BNR_CD total separate,
            ' which the caller's per-code Compute filters rely on.
            sbSql.AppendLine(" R31.HIN_CD, R31.SOUKO_CD, R31.DEN_BNR_CD, R31.DENKU_CD ")  '品名単位、倉庫単位、伝票区分単位に集計する
        End If
        Return sbSql.ToString
    End Function
    ''' <summary>
    ''' Returns one row per inspection detail in the period. It joins the inspection header, its
    ''' detail, a per-detail sum of maintenance quantities whose header date lies in the period, and
    ''' the item master.
    ''' </summary>
    Private Function MakeSql_Read_KensyuSeibi() As String
        '********************************************************
        ' 機能：（検収整備データから読む）
        ' 戻値：SQL分
        ' 機能説明：（D53_KENSYU_HDから読込）
        '********************************************************
        Dim sbSql As New System.Text.StringBuilder
        sbSql.Length = 0
        sbSql.AppendLine("SELECT ")
        sbSql.AppendLine(" KH.KENSYU_DATA_NO, ")            '検収データ_No
        sbSql.AppendLine(" KH.KENSYU_NO, ")                 '検収_No
        sbSql.AppendLine(" KH.SOUKO_CD, ")                  '倉庫_ｺｰﾄﾞ
        sbSql.AppendLine(" KB.KENSYU_MEI_SEQ, ")            '検収明細_SEQ
        sbSql.AppendLine(" KB.HIN_CD, ")                    '品_ｺｰﾄﾞ
        sbSql.AppendLine(" KB.HIN_NM1, ")                   '品名
        sbSql.AppendLine(" KB.SUR, ")                       '数量
        sbSql.AppendLine(" KB.SEIBI_SUMI_SUR, ")            '整備済数量
        sbSql.AppendLine(" KB.MESSON_SUR, ")                '今回欠品数量
        sbSql.AppendLine(" KB.ZENSON_SUR, ")                '過去欠品数量
        sbSql.AppendLine(" KB.SYANAI_SEIBI_1_SUR, ")        '車内整備１数量（検収）
        sbSql.AppendLine(" KB.SYANAI_SEIBI_2_SUR, ")        '車内整備２数量（検収）
        sbSql.AppendLine(" KB.SYANAI_SEIBI_3_SUR, ")        '車内整備３数量（検収）
        ' Details with no maintenance in the period have no subquery row, and ISNULL turns those
        ' missing sums into 0, so CDec in the caller never meets DBNull for these four columns.
        sbSql.AppendLine(" ISNULL(SB.SUR , 0) AS SB_SUR, ")
        sbSql.AppendLine(" ISNULL(SB.SYANAI_SEIBI_1_SUR , 0) AS SB_SYANAI_SEIBI_1_SUR, ")
        sbSql.AppendLine(" ISNULL(SB.SYANAI_SEIBI_2_SUR , 0) AS SB_SYANAI_SEIBI_2_SUR, ")
        sbSql.AppendLine(" ISNULL(SB.SYANAI_SEIBI_3_SUR , 0) AS SB_SYANAI_SEIBI_3_SUR ")
        sbSql.AppendLine("FROM ")
        sbSql.AppendLine(" D53_KENSYU_HD AS KH ")       '検収ヘッダーデータ
        sbSql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS KB ON ")  '検収ボデーデータ
        sbSql.AppendLine("  KH.KENSYU_DATA_NO = KB.KENSYU_DATA_NO AND ")    '検収データ_No
        sbSql.AppendLine("  KB.KAISYA_CD = '" & gstrKaiCd & "' ")  '自社コード
        sbSql.AppendLine(" LEFT JOIN ")
        ' Grouped by KENSYU_DATA_NO and KENSYU_MEI_SEQ, so each inspection detail joins to at most
        ' one summed row and is never duplicated.
        sbSql.AppendLine("  ( SELECT ")
        sbSql.AppendLine("     SB.KENSYU_DATA_NO, ")     '検収データ_No
        sbSql.AppendLine("     SB.KENSYU_MEI_SEQ, ")     '検収明細_SEQ
        sbSql.AppendLine("     SUM(SB.SUR) AS SUR, ")    '数量
        sbSql.AppendLine("     SUM(SB.SYANAI_SEIBI_1_SUR) AS SYANAI_SEIBI_1_SUR, ")    ' 車内整備１数量
        sbSql.AppendLine("     SUM(SB.SYANAI_SEIBI_2_SUR) AS SYANAI_SEIBI_2_SUR, ")    ' 車内整備２数量
        sbSql.AppendLine("     SUM(SB.SYANAI_SEIBI_3_SUR) AS SYANAI_SEIBI_3_SUR ")     ' 車内整備３数量
        sbSql.AppendLine("    FROM  ")
        sbSql.AppendLine("     D56_SEIBI_BD AS SB  ")
        ' The subquery's WHERE tests SH columns, so only maintenance lines whose header exists and
        ' whose SEIBI_YMD lies in the period are summed.
        sbSql.AppendLine("    LEFT JOIN D55_SEIBI_HD AS SH ON  ")
        sbSql.AppendLine("     SB.SEIBI_DATA_NO = SH.SEIBI_DATA_NO AND  ")
        sbSql.AppendLine("     SH.KAISYA_CD = '" & gstrKaiCd & "'  ")
        sbSql.AppendLine("    WHERE  ")
        sbSql.AppendLine("     SH.SEIBI_YMD >= '" & EscapeSqlText(m_Joken.KikanFr) & "' AND")
        sbSql.AppendLine("     SH.SEIBI_YMD <= '" & EscapeSqlText(m_Joken.KikanTo) & "' AND")
        sbSql.AppendLine("     SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("    GROUP BY  ")
        sbSql.AppendLine("     SB.KENSYU_DATA_NO,   SB.KENSYU_MEI_SEQ ")
        sbSql.AppendLine("   ) AS SB ON  ")
        sbSql.AppendLine(" SB.KENSYU_DATA_NO = KB.KENSYU_DATA_NO AND ")
        sbSql.AppendLine(" SB.KENSYU_MEI_SEQ = KB.KENSYU_MEI_SEQ ")

        sbSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ") '品ﾏｽﾀ
        sbSql.AppendLine("  HN.HIN_CD = KB.HIN_CD AND ")            '品ｺｰﾄﾞ
        sbSql.AppendLine("  HN.KAISYA_CD = '" & gstrKaiCd & "' ")  '自社コード
        sbSql.AppendLine("WHERE ")
        '***********************************************************************************
        If m_Joken.SoukoCd <> "" Then    '倉庫コードの指定がある場合
            sbSql.AppendLine(" KH.SOUKO_CD = '" & EscapeSqlText(m_Joken.SoukoCd) & "' AND")
        End If
        If m_Joken.KensyuNoFr <> "" Then    '検収No範囲指定①　自記録がある場合
            ' Inspection numbers are compared as numbers, not quoted text, so a range of 2 to 10
            ' includes 9.
            sbSql.AppendLine(" KH.KENSYU_NO >= " & Val(m_Joken.KensyuNoFr) & " AND")
        End If
        If m_Joken.KensyuNoTo <> "" Then    '検収No範囲指定②　至記録がある場合
            sbSql.AppendLine(" KH.KENSYU_NO <= " & Val(m_Joken.KensyuNoTo) & " AND")
        End If
        If m_Joken.ItemCodeFrom <> "" Then   '品No範囲指定①　自記録がある場合
            sbSql.AppendLine(" KB.HIN_CD >= '" & EscapeSqlText(m_Joken.ItemCodeFrom) & "' AND")
        End If
        If m_Joken.ItemCodeTo <> "" Then   '品No範囲指定②　至記録がある場合
            sbSql.AppendLine(" KB.HIN_CD <= '" & EscapeSqlText(m_Joken.ItemCodeTo) & "' AND")
        End If
        '品の指定が存在する場合
        If m_Joken.ItemCategoryCode1 <> "" Then    '品名区分コード１記録がある場合
            sbSql.AppendLine(" HN.HIN_BNR_CD1 = '" & EscapeSqlText(m_Joken.ItemCategoryCode1) & "' AND")
        End If
        If m_Joken.ItemCategoryCode2 <> "" Then    '品名区分コード２記録がある場合
            sbSql.AppendLine(" HN.HIN_BNR_CD2 = '" & EscapeSqlText(m_Joken.ItemCategoryCode2) & "' AND")
        End If
        If m_Joken.ItemKind1 <> "" Then    '品名区分記録１がある場合
            sbSql.AppendLine(" HN.HIN_KBN1 = '" & EscapeSqlText(m_Joken.ItemKind1) & "' AND")
        End If
        If m_Joken.ItemKind2 <> "" Then    '品名区分記録２がある場合
            sbSql.AppendLine(" HN.HIN_KBN2 = '" & EscapeSqlText(m_Joken.ItemKind2) & "' AND")
        End If
        If m_Joken.ItemKind3 <> "" Then    '品名区分記録３がある場合
            sbSql.AppendLine(" HN.HIN_KBN3 = '" & EscapeSqlText(m_Joken.ItemKind3) & "' AND")
        End If
        If m_Joken.ItemKind4 <> "" Then    '品名区分記録４がある場合
            sbSql.AppendLine(" HN.HIN_KBN4 = '" & EscapeSqlText(m_Joken.ItemKind4) & "' AND")
        End If
        If m_Joken.ItemKind5 <> "" Then    '品名区分記録５がある場合
            sbSql.AppendLine(" HN.HIN_KBN5 = '" & EscapeSqlText(m_Joken.ItemKind5) & "' AND")
        End If
        ' Since this tests HN, rows without a matching detail or item master give NULL here and
        ' are excluded. The LEFT JOINs to KB and HN therefore keep only matched rows.
        sbSql.AppendLine(" HN.ZAIKO_YOUHI = " & genmZaikoYouhi.Need & " AND ")  '在庫計対象
        '***********************************************************************************
        sbSql.AppendLine(" KH.KENSYU_YMD <> '' AND")      '空白を省く
        sbSql.AppendLine(" KH.KENSYU_YMD >= '" & EscapeSqlText(m_Joken.KikanFr) & "' AND")       '日付選択範囲（自）
        sbSql.AppendLine(" KH.KENSYU_YMD <= '" & EscapeSqlText(m_Joken.KikanTo) & "' AND")       '日付選択範囲（至）
        sbSql.AppendLine(" KH.KAISYA_CD = '" & gstrKaiCd & "'")    '自社コード
        sbSql.AppendLine("ORDER BY ")
        ' The caller's break logic depends on rows of one inspection number being adjacent, which
        ' this ordering guarantees.
        sbSql.AppendLine(" KH.KENSYU_NO, KB.KENSYU_MEI_SEQ ASC ")    '検収No順、明細順で取得する
        Return sbSql.ToString
    End Function
    ''' <summary>
    ''' Sets String columns to an empty string and Decimal or Int32 columns to 0, matched by
    ''' DataType.Name; columns of other types keep DBNull. Both report builders call it on every new
    ''' row, so total rows have no DBNull cells and CDec on numeric columns never fails.
    ''' </summary>
    Private Sub SetRowInit(ByRef PI_dt As DataTable, ByRef PO_dr As DataRow)
        '行初期設定
        For i As Integer = 0 To PI_dt.Columns.Count - 1
            Select Case PI_dt.Columns.Item(i).DataType.Name
                Case "String"
                    PO_dr.Item(i) = ""
                Case "Decimal", "Int32"
                    PO_dr.Item(i) = 0
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Doubles each single quote so user text stays inside its quoted literal. Callers still add
    ''' the surrounding quotes themselves.
    ''' </summary>
    Private Function EscapeSqlText(ByVal PI_Value As String) As String
        'SQL文字列リテラル用に引用符をエスケープする
        Return Replace(PI_Value, "'", "''")
    End Function

End Module
