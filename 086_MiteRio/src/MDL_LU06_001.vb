''' <summary>
''' Builds the SQL behind an order-line listing, an order summary and an export, and saves and
''' restores the search conditions that drive them. The query methods read the shared m_Joken.
''' SetDefaultJoken or SetUserJoken fill it, and GetData, GetGokeiData and GetExportData turn it
''' into SQL through MakeJoinTblSQL, MakeJoinTblSQL_Bd and MakeJokenSQL. When remaining quantities
''' are needed, MakeWkTbl_Syukka must run before the main query, because that query left-joins the
''' per-terminal work table it refills. GetGokeiData passes any grouped rows to SetOtherValue, which
''' inserts subtotal and total rows with the GoukeiStruct accumulators, and SaveUserJoken writes
''' m_Joken back to C15_UNYO as one row per setting. Most functions return 0 on success and -255 on
''' failure, with the reason in a ByRef message string.
''' </summary>
Module MDL_LU06_001

#Region "共通構造体・定数"
    ''' <summary>
    ''' Kinds of display cell as MakeCellDef assigns them: quantity columns get Sur, unit-price
    ''' columns Tnk, amount columns Kin, number-like text such as order and line numbers RightTxt,
    ''' and the accessory mark CenterTxt. Every other cell keeps LeftTxt, the default set by
    ''' CellDef.Initialize.
    ''' </summary>
    Public Enum enmCellType
        LeftTxt
        RightTxt
        CenterTxt
        Sur
        Tnk
        Kin
    End Enum

    ''' <summary>
    ''' Delivery-state filter read by MakeJokenSQL and MakeJoinTblSQL. All adds no condition. Zan
    ''' keeps lines not fully shipped and makes GetData and GetGokeiData refill the shipped-quantity
    ''' work table first. Sumi keeps fully and partly shipped lines.
    ''' </summary>
    Public Enum enmJokenNouhin
        All = 0     'すべて
        Zan         '未納品・分納品
        Sumi        '納品済
    End Enum

    ''' <summary>
    ''' Transaction filter. MakeJokenSQL writes the numeric value (All 0, Kake 1, Cash 2) straight
    ''' into the H.GENKAKE_FL comparison and adds nothing for All, so this numbering has to match
    ''' the values stored in that column.
    ''' </summary>
    Public Enum enmJokenTorihiki
        All = 0     'すべて
        Kake        '掛け
        Cash        '現金
    End Enum

    ''' <summary>
    ''' Output format of a cell. MakeCellDef marks the date columns with day, such as slip date,
    ''' start date, delivery date, first billing close date and return date. Every other cell stays
    ''' none.
    ''' </summary>
    Public Enum enmOutFormat
        none = 0
        day         '日付
    End Enum

    ''' <summary>
    ''' One display cell of the report layout: where it sits in the grid, the ID it is stored under,
    ''' its heading, the dataset column it shows and the SELECT expression that produces that
    ''' column.
    ''' </summary>
    Public Structure CellDef
        ''' <summary>
        ''' X is the column index and Y the line, 0 for the first and 1 for the second. AddHyoji
        ''' sets both and overwrites whatever the caller put here.
        ''' </summary>
        Public pt As Point          ' 開始位置
        Public ID As String         ' 識別用
        ''' <summary>
        ''' Heading text. GetData treats an empty heading as a blank column when it trims trailing
        ''' columns, so a heading of one space or one full-width space counts as filled.
        ''' </summary>
        Public JpnNm As String      ' 日本語項目
        Public fieldNm As String    ' データセットの列名
        ''' <summary>
        ''' Expression GetData adds to the select list for this cell. It is empty when the column
        ''' comes from the fixed list GetData always selects, such as SUR, KIN, GENKA, ARARI or
        ''' ZAN_SUR.
        ''' </summary>
        Public fieldSQL As String   ' フィールドSQL
        Public cellType As enmCellType
        Public cellWidth As Integer
        Public format As enmOutFormat

        ''' <summary>
        ''' A New CellDef leaves its strings as Nothing, so this sets every field. The default
        ''' heading is a single space rather than an empty string, so a cell left at this default is
        ''' not dropped by GetData's trailing-blank trim.
        ''' </summary>
        Public Sub Initialize()
            pt = New Point(0, 0)
            ID = ""
            JpnNm = " "
            fieldNm = ""
            fieldSQL = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub

    End Structure


    ''' <summary>
    ''' The complete set of search, sort and layout conditions for one report run, held by the
    ''' shared m_Joken. Initialize must run before use: the arrays and lists stay Nothing until
    ''' then, and the other methods index them directly.
    ''' </summary>
    Public Structure Joken
        Public DenYmdFr As String               ' 伝票日付開始日
        Public DenYmdTo As String               ' 伝票日付終了日
        Public StartYmdFr As String             ' 開始日開始 20221010 add
        Public StartYmdTo As String             ' 開始日終了 20221010 add
        Public HaitYmdFr As String              ' 配達日開始 20221010 add
        Public HaitYmdTo As String              ' 配達日終了 20221010 add

        ''' <summary>
        ''' GetData fills indexes 1 to 3 with the result column names for the code and name of each
        ''' sort level. Index 0 is never written, matching Key.
        ''' </summary>
        Public ColNm_Key() As String            ' ワークテーブルのキーカラム名
        Public ColNm_KeyRm() As String          ' ワークテーブルのキーRM名
        Public ColNm_KeyIsDate() As Boolean     ' キーが日付


        ''' <summary>
        ''' Not saved. GetData recomputes this flag and NeedJoinD08 from the filters and display
        ''' cells on every call, and MakeJoinTblSQL reads both flags when it decides which optional
        ''' tables to join.
        ''' </summary>
        Public NeedZanSyukei As Boolean         ' 残数量が必要
        Public NeedJoinD08 As Boolean           ' D08結合が必要

        Public JokenNm As String                '条件名
        ''' <summary>
        ''' Sort key texts for levels 1 to 3. Index 0 is never read. The texts must match the Case
        ''' labels in SetSortDef and MakeGokeiSQL, and an empty string marks an unused level.
        ''' </summary>
        Public Key() As String                  '並べ替えキー
        Public GokeiOn() As Boolean             '合計行出力・キー別
        Public SyukeiGokei As Boolean           '集計或いは合計のみ
        ''' <summary>
        ''' 1 for a one-line layout. 2 for two lines per record, where Hyoji_1(i) and Hyoji_2(i)
        ''' form the top and bottom of column i.
        ''' </summary>
        Public LineCount As Integer             '出力形式（行数）
        Public ZeiKomi As Boolean               '税込み金額
        Public HenZanNomi As Boolean            '返却残ありのみ
        ''' <summary>
        ''' Rental and Hanbai narrow by goods type only when exactly one of them is set. Both set
        ''' adds no condition. MakeJokenSQL gives the other cases.
        ''' </summary>
        Public Rental As Boolean                '取得　レンタル品
        Public Hanbai As Boolean                '取得　販売品
        Public NouhinState As enmJokenNouhin    '納品状況
        ''' <summary>
        ''' Column order in these two lists is the left-to-right output order. AddHyoji keeps each
        ''' cell's pt.X equal to its position in the list.
        ''' </summary>
        Public Hyoji_1 As List(Of CellDef)      '表示項目１行目
        Public Hyoji_2 As List(Of CellDef)      '表示項目２行目
        Public JyuNoFr As String                '受注NoFrom
        Public JyuNoTo As String                '受注NoTo
        Public MitNoFr As String                '見積NoFrom
        Public MitNoTo As String                '見積NoTo
        Public JigyouCd As String               '事業所
        Public BukaCd As String                 '部課
        Public TanCd As String                  '担当者
        Public TokskCdFr As String              '得意先From
        Public TokskCdTo As String              '得意先To
        Public GenbaNm_Like As String           '現場名
        Public HaitKbn As String                '配達区分コード
        Public Gotantou_Like As String          '先方担当者
        Public TokskTno_Like As String          '先方注文No
        Public Kenmei_Like As String            '件名
        Public Tekiyou_Like As String           '摘要
        Public Memo_Like As String              'メモ
        Public Torihiki As enmJokenTorihiki     '取引対象
        Public InpmanCd As String               '入力者
        Public ChgYmdFr As String               '更新日From
        Public ChgYmdTo As String               '更新日To
        Public UnsotanCd As String              '運送担当者　'add 20221010
        Public DenkuCd As String                '伝区　add 20220919
        Public SoukoCd As String                '倉庫
        Public HinCdFr As String                '商品From
        Public HinCdTo As String                '商品To
        Public Hinmei_Like As String            '品名
        Public HinNm2_Like As String            '規格・型番
        Public HinSyuCd1 As String              '商品種別1
        Public HinSyuCd2 As String              '商品種別2
        Public HinSyuCd3 As String              '商品種別3
        Public SurFr As String                  '数量From　'add 20220919
        Public SurTo As String                  '数量To 'add 20220919
        Public HenkYmdFr As String              '返却予定日From　'add 20220919
        Public HenkYmdTo As String              '返却予定日To　'add 20220919
        ''' <summary>
        ''' This idle-validity pair adds no condition when both are True, the Initialize default, or
        ''' both are False. Only a single tick filters B.IDLE_VALID_FL.
        ''' </summary>
        Public YuukouCheck As Boolean           '遊休有効区分_有効　'add 20220919
        Public MukouCheck As Boolean            '遊休有効区分_無効　'add 20220919
        Public HosyonisuFr As String            '保証日数From　'add 20220919
        Public HosyonisuTo As String            '保証日数To　'add 20220919
        Public TankaFr As String                '単価From　'add 20220919
        Public TankaTo As String                '単価To　'add 20220919
        Public KinFr As String                  '金額From　'add 20220919
        Public KinTo As String                  '金額To　'add 20220919
        Public SirskCd As String                '仕入先 'add 20220919
        Public Sirsk_Ari_Chk As Boolean         '仕入先指定ありのみ　'add 20220919
        Public Bikou_Like As String             '備考　'add 20220919
        Public Mark As String                   'マーク　'add 20220919
        Public TokskKbn1 As String              '得意先区分１　'add 20220919
        Public TokskKbn2 As String              '得意先区分２　'add 20220919
        Public TokskKbn3 As String              '得意先区分３　'add 20220919
        Public TokskKbn4 As String              '得意先区分４　'add 20220919
        Public TokskKbn5 As String              '得意先区分５　'add 20220919
        Public TokskBnrCd As String             '得意先分類 'add 20220919
        Public TokskSime As String              '得意先締日　'add 20220919
        Public TokJigyouCd As String            '得意先事業所　'add 20220919
        Public TokBukaCd As String              '得意先部課　'add 20220919
        Public TokTanCd As String               '得意先担当者　'add 20220919
        ''' <summary>
        ''' These three warranty-billing ticks follow the same rule as the idle pair. All ticked or
        ''' none ticked adds no condition, and any other mix becomes an OR group on
        ''' TK.HOSYO_SEIQ_FL.
        ''' </summary>
        Public NyukojiChk As Boolean            '保証請求区分_入庫時　'add 20220919
        Public SyukkojiChk As Boolean           '保証請求区分_出庫時　'add 20220919
        Public MukouCk As Boolean               '保証請求区分_無効　'add 20220919
        Public HinKbn1 As String                '商品区分１　'add 20220919
        Public HinKbn2 As String                '商品区分２　'add 20220919
        Public HinKbn3 As String                '商品区分３　'add 20220919
        Public HinKbn4 As String                '商品区分４　'add 20220919
        Public HinKbn5 As String                '商品区分５　'add 20220919
        Public HinBnrCd1 As String              '商品分類１ 'add 20220919
        Public HinBnrCd2 As String              '商品分類２ 'add 20220919
        Public HinBnrCd3 As String              '商品分類３ 'add 20220919

        ''' <summary>
        ''' KaiPage and the three layout settings below are set by the presets, saved and restored
        ''' here. No query in this module reads them.
        ''' </summary>
        Public KaiPage As Boolean               '並べ替え1改ベージ
        Public DesignSheetNm As String          'デザインシート名
        Public PageRowCount As Integer          '1ページ行数
        Public DataStartLine As Integer         'データ開始行
        Public Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            HaitYmdFr = ""
            HaitYmdTo = ""
            ColNm_Key = New String() {"", "", "", ""}
            ColNm_KeyRm = New String() {"", "", "", ""}
            ColNm_KeyIsDate = New Boolean(3) {}

            JokenNm = ""
            Key = New String() {"", "", "", ""}
            ' Subtotal switches per level. Only the first two start on. The module saves and
            ' restores all four.
            GokeiOn = New Boolean() {True, True, False, False}
            SyukeiGokei = False
            LineCount = 2
            ZeiKomi = False
            HenZanNomi = False
            Rental = False
            Hanbai = False
            NouhinState = enmJokenNouhin.All
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)
            JyuNoFr = ""
            JyuNoTo = ""
            MitNoFr = ""
            MitNoTo = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            TokskCdFr = ""
            TokskCdTo = ""
            GenbaNm_Like = ""
            HaitKbn = ""
            Gotantou_Like = ""
            TokskTno_Like = ""
            Kenmei_Like = ""
            Tekiyou_Like = ""
            Memo_Like = ""
            Torihiki = enmJokenTorihiki.All
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            UnsotanCd = "" '20221010
            DenkuCd = "" '20220919
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            Hinmei_Like = ""
            HinNm2_Like = ""
            HinSyuCd1 = ""
            HinSyuCd2 = ""
            HinSyuCd3 = ""
            SurFr = "" '20220919
            SurTo = "" '20220919
            HenkYmdFr = "" '20220919
            HenkYmdTo = "" '20220919
            YuukouCheck = True
            MukouCheck = True
            HosyonisuFr = "" '20220919
            HosyonisuTo = "" '20220919
            TankaFr = "" '20220919
            TankaTo = "" '20220919
            KinFr = "" '20220919
            KinTo = "" '20220919
            SirskCd = "" '20220919
            Sirsk_Ari_Chk = False '20220919
            Bikou_Like = "" '20220919
            Mark = "" '20220919
            TokskKbn1 = "" '20220919
            TokskKbn2 = "" '20220919
            TokskKbn3 = "" '20220919
            TokskKbn4 = "" '20220919
            TokskKbn5 = "" '20220919
            TokskBnrCd = "" '20220919
            TokskSime = "" '20220919
            TokJigyouCd = "" '20220919
            TokBukaCd = "" '20220919
            TokTanCd = "" '20220919
            NyukojiChk = True '20220919
            SyukkojiChk = True '20220919
            MukouCk = True '20220919
            HinKbn1 = "" '20220919
            HinKbn2 = "" '20220919
            HinKbn3 = "" '20220919
            HinKbn4 = "" '20220919
            HinKbn5 = "" '20220919
            HinBnrCd1 = "" '20220919
            HinBnrCd2 = "" '20220919
            HinBnrCd3 = "" '20220919
            KaiPage = False
            DesignSheetNm = ""
            PageRowCount = 60
            DataStartLine = 8
        End Sub

        Public Sub AddHyoji(PI_hyojiNo As Integer, PI_cellDef As CellDef)
            If PI_hyojiNo = 2 Then
                PI_cellDef.pt.X = Hyoji_2.Count
                PI_cellDef.pt.Y = 1
                Hyoji_2.Add(PI_cellDef)
            Else
                PI_cellDef.pt.X = Hyoji_1.Count
                PI_cellDef.pt.Y = 0
                Hyoji_1.Add(PI_cellDef)
            End If
        End Sub

    End Structure

#End Region

    ''' <summary>
    ''' SQL pieces for one sort level, built by SetSortDef: the code and name expressions to select,
    ''' the ORDER BY expression, the result column names GetData copies into ColNm_Key and
    ''' ColNm_KeyRm, and whether the key is a date.
    ''' </summary>
    Public Structure MeisaiSortDef
        Public KeyCd_SQL As String
        Public KeyNm_SQL As String
        Public Sort_SQL As String
        Public KeyCd_FieldNm As String
        Public KeyNm_FieldNm As String
        Public isDate As Boolean

        ''' <summary>
        ''' Leaves every string empty, which is what an unused level needs. GetData skips empty
        ''' select expressions, and its ORDER BY loop never reads a level whose key is empty.
        ''' </summary>
        Public Sub Initialize()
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False
        End Sub
    End Structure

    ''' <summary>
    ''' Loads the order-line listing into PO_ds. It derives NeedZanSyukei and NeedJoinD08 from the
    ''' conditions, trims blank trailing columns and refills the shipped-quantity work table when
    ''' remaining quantities are needed. It then assembles SELECT, FROM, WHERE and ORDER BY from
    ''' SetSortDef, MakeJoinTblSQL and MakeJokenSQL. It returns 0 on success and -255 with PO_ErrMsg
    ''' set on any failure.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, _
                            ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer
        Dim strSQL As New System.Text.StringBuilder
        ' -255 is the single failure code. It is what comes back from every failure path,
        ' including Exit Try out of the work-table step, which falls through to the final Return.
        Dim lngResult As Integer = -255
        Dim sortDefList As New List(Of MeisaiSortDef)
        Dim selectList As New List(Of String)

        Try
            PO_ErrMsg = ""
            m_Joken.NeedZanSyukei = False

            '残数量を集計するか
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                ' A Zan filter always needs remaining quantities, because MakeJoinTblSQL then
                ' joins the work table and MakeGokeiSQL subtracts shipped figures.
                m_Joken.NeedZanSyukei = True
            Else
                ' Otherwise the work table is needed only when some cell on either line has ID
                ' 受注残, whose column ZAN_SUR is computed from it. The second line is searched only
                ' if the first has none.
                For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                    If m_Joken.Hyoji_1(i).ID = "受注残" Then
                        m_Joken.NeedZanSyukei = True
                        Exit For
                    End If
                Next
                If m_Joken.NeedZanSyukei = False Then
                    For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                        If m_Joken.Hyoji_2(i).ID = "受注残" Then
                            m_Joken.NeedZanSyukei = True
                            Exit For
                        End If
                    Next
                End If
            End If

            '返却数量取得
            m_Joken.NeedJoinD08 = False
            ' The shipment table is joined as D08 when the return filter needs D08.HEN_SUMI_FL, or
            ' when a cell shows 返却済数 or 返却残数. Otherwise both return columns are selected as
            ' constant 0 further down, so the dataset has them either way.
            If m_Joken.HenZanNomi = True Then
                m_Joken.NeedJoinD08 = True
            Else
                For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                    If m_Joken.Hyoji_1(i).ID = "返却済数" _
                        OrElse m_Joken.Hyoji_1(i).ID = "返却残数" Then
                        m_Joken.NeedJoinD08 = True
                        Exit For
                    End If
                Next
                If m_Joken.NeedJoinD08 = False Then
                    For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                        If m_Joken.Hyoji_2(i).ID = "返却済数" _
                            OrElse m_Joken.Hyoji_2(i).ID = "返却残数" Then
                            m_Joken.NeedJoinD08 = True
                            Exit For
                        End If
                    Next
                End If
            End If

            '見出し行最後の空白除去
            If m_Joken.Hyoji_1.Count > 0 Then
                ' Walks from the last column backwards and stops at the first column that has a
                ' heading, so only trailing blanks go. For example, headings A, B, "", "" lose the
                ' last two. In the one-line layout the second line is simply cleared. In the
                ' two-line layout a column goes only when both of its cells are blank, which
                ' assumes both lists have the same length.
                For i As Integer = m_Joken.Hyoji_1.Count - 1 To 0 Step -1
                    ' LineCount 1 means the second line is never printed, so emptying it here
                    ' keeps it from adding expressions to the select list below.
                    If m_Joken.LineCount = 1 Then
                        If m_Joken.Hyoji_1(i).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(i)
                            m_Joken.Hyoji_2.Clear()
                        Else
                            Exit For
                        End If
                    Else
                        If m_Joken.Hyoji_1(i).JpnNm = "" And m_Joken.Hyoji_2(i).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(i)
                            m_Joken.Hyoji_2.RemoveAt(i)
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If

            '残数量集計ワーク作成
            If m_Joken.NeedZanSyukei Then
                ' The work table must be refilled before the main query, because MakeJoinTblSQL
                ' left-joins it and ZAN_SUR subtracts its SYUKKA_SUR. A failure leaves through
                ' Exit Try with PO_ErrMsg already set.
                intRet = MakeWkTbl_Syukka(PO_ErrMsg)
                If intRet < 0 Then Exit Try
            End If

            ' SetSortDef adds exactly three entries, entry i-1 for Key(i), blank ones included.
            ' That is why both loops below can index it directly.
            SetSortDef(sortDefList)

            ' Fixed columns every layout can rely on, whatever cells are shown: quantity, amount,
            ' base charge, cost and gross profit. The cells for these carry an empty fieldSQL.
            selectList.Add("B.SUR")

            ' With tax included, lines whose TAX_PROC_FL is enmTaxTori.Hasuu show B.KIN as stored,
            ' and other lines add the lump tax to the tax-excluded amount. For example, ZEIOFF
            ' 1000 with IKKATUZEI 100 gives KIN 1100. The base charge follows the same rule with
            ' the KIHON_ columns.
            If m_Joken.ZeiKomi Then
                selectList.Add("CASE H.TAX_PROC_FL WHEN " & enmTaxTori.Hasuu & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
                selectList.Add("CASE H.TAX_PROC_FL WHEN " & enmTaxTori.Hasuu & " THEN B.KIHON_KIN ELSE (B.KIHON_ZEIOFF+B.KIHON_IKKATUZEI) END AS KIHON_KIN")
            Else '利益計算だけは～
                selectList.Add("(B.ZEIOFF) AS KIN")
                selectList.Add("(B.KIHON_ZEIOFF) AS KIHON_KIN")
            End If
            selectList.Add("B.GENKA")
            selectList.Add(" B.KIHON_GENKA")
            ' Gross profit is always tax-excluded and covers the line plus its base-charge line.
            ' For example, ZEIOFF 1000, GENKA 700, KIHON_ZEIOFF 200 and KIHON_GENKA 50 give ARARI
            ' 300 + 150 = 450.
            selectList.Add(" (B.ZEIOFF - B.GENKA)+(B.KIHON_ZEIOFF - B.KIHON_GENKA) AS ARARI")

            If m_Joken.NeedZanSyukei Then
                ' Remaining quantity is ordered minus shipped. 10 ordered with 4 shipped gives 6.
                ' A line with no work-table row counts as nothing shipped and keeps its full 10.
                selectList.Add("(B.SUR - ISNULL(SYUKKA.SYUKKA_SUR, 0)) AS ZAN_SUR")
            End If

            If m_Joken.NeedJoinD08 Then
                selectList.Add("IsNull(D08.HEN_SUMI_SUR, 0) AS HEN_SUMI_SUR")
                ' Return remainder is ordered minus returned. For example, SUR 5 with 3 returned
                ' gives HEN_SUMI_SUR 3 and HEN_ZAN_SUR 2, and a line with no shipment row gives 0
                ' and 5.
                selectList.Add("(B.SUR - IsNull(D08.HEN_SUMI_SUR, 0)) AS HEN_ZAN_SUR")
            Else
                selectList.Add("0 AS HEN_SUMI_SUR")
                selectList.Add("0 AS HEN_ZAN_SUR")
            End If

            ' Cell and sort expressions are added only when their exact trimmed text is not
            ' already listed. For example, the cell 得意先ｺｰﾄﾞ and the sort key 得意先 both yield
            ' H.TOKSK_CD, which produces one column. Expressions that differ only in spacing or
            ' alias would still be added twice.
            For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                Dim sqlStr As String = m_Joken.Hyoji_1(i).fieldSQL.Trim
                If sqlStr <> "" AndAlso selectList.IndexOf(sqlStr) < 0 Then selectList.Add(sqlStr)
            Next
            For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                Dim sqlStr As String = m_Joken.Hyoji_2(i).fieldSQL.Trim
                If sqlStr <> "" AndAlso selectList.IndexOf(sqlStr) < 0 Then selectList.Add(sqlStr)
            Next
            For i As Integer = 0 To sortDefList.Count - 1
                Dim sqlStr As String = sortDefList(i).KeyCd_SQL.Trim
                If sqlStr.Trim <> "" AndAlso selectList.IndexOf(sqlStr) < 0 Then selectList.Add(sqlStr)
                sqlStr = sortDefList(i).KeyNm_SQL.Trim
                If sqlStr <> "" AndAlso selectList.IndexOf(sqlStr) < 0 Then selectList.Add(sqlStr)
            Next


            'セレクト
            strSQL.AppendLine("SELECT ")
            ' JDATA_NO and JYU_NO lead every row. Each later entry is written with a leading
            ' comma, so the list needs no special first item.
            strSQL.AppendLine(" H.JDATA_NO, H.JYU_NO ")
            For i As Integer = 0 To selectList.Count - 1
                strSQL.AppendLine(" ," & selectList(i))
            Next

            strSQL.AppendLine("FROM ")
            ' The FROM clause supplies every alias used in the select list and in MakeJokenSQL,
            ' such as H, B, TK, GE, DN, TN, USTN, JG, HaitKB, KZ, HNS, SO, SK, HN, HNB1 to HNB3
            ' and TokTN. It also supplies SYUKKA and D08 when the flags above ask for them.
            strSQL.Append(MakeJoinTblSQL())

            'ＷＨＥＲＥ
            strSQL.Append("WHERE " & MakeJokenSQL())
            ' MakeJokenSQL ends every condition with AND, so this company-code test closes the
            ' WHERE clause and must stay last.
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ＯＲＤＥＲ
            strSQL.Append("ORDER BY ")
            ' A level with an empty key clears its result column names, so later code sees no key
            ' there, and adds nothing to ORDER BY. A used level sorts ascending by Sort_SQL and
            ' records its code column, name column and date flag. For example, Key(1) 得意先 and
            ' Key(2) 伝票日付 give ORDER BY H.TOKSK_CD ASC , H.DEN_YMD ASC.
            For i As Integer = 1 To 3
                If m_Joken.Key(i) = "" Then
                    m_Joken.ColNm_Key(i) = ""
                    m_Joken.ColNm_KeyRm(i) = ""
                    Continue For
                End If
                If i <> 1 Then
                    strSQL.Append(", ")
                End If
                strSQL.Append(sortDefList(i - 1).Sort_SQL & " ASC ")
                m_Joken.ColNm_Key(i) = sortDefList(i - 1).KeyCd_FieldNm.Trim
                m_Joken.ColNm_KeyRm(i) = sortDefList(i - 1).KeyNm_FieldNm.Trim
                m_Joken.ColNm_KeyIsDate(i) = sortDefList(i - 1).isDate
            Next
            ' Order number and line number finish the sort, so the lines of one order stay
            ' together in line order after the chosen keys.
            strSQL.AppendLine(", H.JDATA_NO ASC, B.LINE_NO ASC ")

            'データ取得
            intRet = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")
            If intRet < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Return lngResult
            End If

            Return 0

        Catch ex As Exception
            ' The method name and type in the message come from the current stack frame, so the
            ' text names the method that caught the exception beneath the exception message.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return lngResult
    End Function


    ''' <summary>
    ''' Appends one MeisaiSortDef for each of Key(1) to Key(3), so the list must start empty and
    ''' entry i-1 belongs to level i. A key text that matches no case, including the empty string,
    ''' leaves its entry blank from Initialize. Keys with no separate name, such as dates and
    ''' numbers, leave KeyNm_SQL empty and reuse the code column as the name column.
    ''' </summary>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))

        For i As Integer = 1 To 3
            Dim sortDef As New MeisaiSortDef
            sortDef.Initialize()

            Select Case m_Joken.Key(i)
                Case "伝票日付"
                    ' Date keys set isDate, which GetData copies into ColNm_KeyIsDate so the
                    ' caller can tell which key columns hold dates.
                    sortDef.KeyCd_SQL = "H.DEN_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.DEN_YMD"
                    sortDef.KeyCd_FieldNm = "DEN_YMD"
                    sortDef.KeyNm_FieldNm = "DEN_YMD"
                    sortDef.isDate = True
                Case "得意先"
                    sortDef.KeyCd_SQL = "H.TOKSK_CD"
                    sortDef.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                    sortDef.Sort_SQL = "H.TOKSK_CD"
                    sortDef.KeyCd_FieldNm = "TOKSK_CD"
                    sortDef.KeyNm_FieldNm = "TOKSK_RM"
                Case "現場"
                    ' M33_GENBA is joined on both customer and site code, so a site is identified
                    ' only by the pair. The key therefore concatenates the two codes, and the sort
                    ' groups sites within each customer.
                    sortDef.KeyCd_SQL = "(H.TOKSK_CD + H.GENBA_CD) AS TOKSK_GENBA_CD"
                    sortDef.KeyNm_SQL = "IsNull(GE.GENBA_RM, ' ') AS GENBA_RM"
                    sortDef.Sort_SQL = "(H.TOKSK_CD + H.GENBA_CD)"
                    sortDef.KeyCd_FieldNm = "TOKSK_GENBA_CD"
                    sortDef.KeyNm_FieldNm = "GENBA_RM"
                Case "倉庫"
                    sortDef.KeyCd_SQL = "B.SOUKO_CD"
                    sortDef.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM "
                    sortDef.Sort_SQL = "B.SOUKO_CD"
                    sortDef.KeyCd_FieldNm = "SOUKO_CD"
                    sortDef.KeyNm_FieldNm = "SOUKO_RM"
                Case "商品"
                    sortDef.KeyCd_SQL = "B.HIN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM "
                    sortDef.Sort_SQL = "B.HIN_CD"
                    sortDef.KeyCd_FieldNm = "HIN_CD"
                    sortDef.KeyNm_FieldNm = "HIN_RM"
                Case "受注No"
                    sortDef.KeyCd_SQL = "H.JYU_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.JYU_NO"
                    sortDef.KeyCd_FieldNm = "JYU_NO"
                    sortDef.KeyNm_FieldNm = "JYU_NO"
                Case "見積No"
                    sortDef.KeyCd_SQL = "H.MIT_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.MIT_NO"
                    sortDef.KeyCd_FieldNm = "MIT_NO"
                    sortDef.KeyNm_FieldNm = "MIT_NO"

                Case "開始日"
                    sortDef.KeyCd_SQL = "H.START_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.START_YMD"
                    sortDef.KeyCd_FieldNm = "START_YMD"
                    sortDef.KeyNm_FieldNm = "START_YMD"
                    sortDef.isDate = True
                Case "配達日"
                    sortDef.KeyCd_SQL = "H.HAIT_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.HAIT_YMD"
                    sortDef.KeyCd_FieldNm = "HAIT_YMD"
                    sortDef.KeyNm_FieldNm = "HAIT_YMD"
                    sortDef.isDate = True
                Case "種別"
                    sortDef.KeyCd_SQL = "B.HIN_SYU_CD"
                    sortDef.KeyNm_SQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                    sortDef.Sort_SQL = "B.HIN_SYU_CD"
                    sortDef.KeyCd_FieldNm = "HIN_SYU_CD"
                    sortDef.KeyNm_FieldNm = "HIN_SYU_RM"
                Case "配達区分"
                    sortDef.KeyCd_SQL = "B.HAIT_KBN"
                    sortDef.KeyNm_SQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                    sortDef.Sort_SQL = "B.HAIT_KBN"
                    sortDef.KeyCd_FieldNm = "HAIT_KBN"
                    sortDef.KeyNm_FieldNm = "HAIT_KBN_NM"

                Case "商品カナ名"
                    ' The kana-name key has no code of its own, so the name expression doubles as
                    ' the code column, and its alias HIN_KM serves as both field names.
                    sortDef.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "HN.HIN_KM"
                    sortDef.KeyCd_FieldNm = "HIN_KM"
                    sortDef.KeyNm_FieldNm = "HIN_KM"
                ' The three product-class keys are matched against the variables gstrHIN_BNR1 to
                ' gstrHIN_BNR3, the same texts SetSortCombo lists. Their codes and names come from
                ' the class tables HNB1 to HNB3, with a space when the class is missing.
                Case gstrHIN_BNR1
                    sortDef.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    sortDef.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    sortDef.Sort_SQL = "HNB1.HIN_BNR_CD"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD1"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM1"
                Case gstrHIN_BNR2
                    sortDef.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    sortDef.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    sortDef.Sort_SQL = "HNB2.HIN_BNR_CD"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD2"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM2"
                Case gstrHIN_BNR3
                    sortDef.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    sortDef.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    sortDef.Sort_SQL = "HNB3.HIN_BNR_CD"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD3"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM3"
                ' The three class codes of the product are joined with spaces, and a missing code
                ' becomes a space, so one key sorts by class 1, then 2, then 3. ORDER BY refers to
                ' the select alias HIN_BNR_CD_ALL, which works only because the expression is in
                ' the select list.
                Case "商品分類全て"
                    sortDef.KeyCd_SQL = " ("
                    sortDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD1, ' ') " & " + ' ' + "
                    sortDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD2, ' ') " & " + ' ' + "
                    sortDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD3, ' '))" & " AS HIN_BNR_CD_ALL"
                    sortDef.KeyNm_SQL = " ("
                    sortDef.KeyNm_SQL &= "ISNULL(HNB1.HIN_BNR_NM, ' ') " & " + ' ' + "
                    sortDef.KeyNm_SQL &= "ISNULL(HNB2.HIN_BNR_NM, ' ') " & " + ' ' + "
                    sortDef.KeyNm_SQL &= "ISNULL(HNB3.HIN_BNR_NM, ' '))" & " AS HIN_BNR_NM_ALL"
                    sortDef.Sort_SQL = "HIN_BNR_CD_ALL"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD_ALL"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM_ALL"
                Case "担当者"
                    sortDef.KeyCd_SQL = "H.TAN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    sortDef.Sort_SQL = "H.TAN_CD"
                    sortDef.KeyCd_FieldNm = "TAN_CD"
                    sortDef.KeyNm_FieldNm = "TAN_RM"
                Case "事業所"
                    sortDef.KeyCd_SQL = "H.JIGYOU_CD"
                    sortDef.KeyNm_SQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                    sortDef.Sort_SQL = "H.JIGYOU_CD"
                    sortDef.KeyCd_FieldNm = "JIGYOU_CD"
                    sortDef.KeyNm_FieldNm = "JIGYOU_RM"
                Case "仕入先"
                    sortDef.KeyCd_SQL = "B.SIRSK_CD"
                    sortDef.KeyNm_SQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                    sortDef.Sort_SQL = "B.SIRSK_CD"
                    sortDef.KeyCd_FieldNm = "SIRSK_CD"
                    sortDef.KeyNm_FieldNm = "SIRSK_RM"
            End Select


            PO_sortDefList.Add(sortDef)

        Next

    End Sub

    ''' <summary>
    ''' Turns the filters in m_Joken into WHERE conditions, each ending in AND, so the caller must
    ''' append one more condition to close the clause. It refers to aliases B, H, TK, HN, HNS, DN
    ''' and TokTN, and to D08 when HenZanNomi is set, so every FROM clause it is used with must
    ''' define them. Empty fields add nothing. Text values pass through SqlStr and numbers through
    ''' SqlNum.
    ''' </summary>
    Public Function MakeJokenSQL() As String
        Dim sb As New System.Text.StringBuilder
        With m_Joken
            Dim tmp As String = ""

            '伝票区分は除外
            sb.AppendLine(" B.DENKU_CD <> '490' AND ")

            '返却有りのみ
            If m_Joken.HenZanNomi Then
                ' The return filter keeps lines with no shipment row at all as well as lines whose
                ' flag is 0. In MakeWkTbl_Syukka, D08 is the raw shipment table, so there the test
                ' applies to each shipment row instead of the per-line minimum.
                sb.AppendLine(" ((D08.HEN_SUMI_FL is Null) OR (D08.HEN_SUMI_FL = 0)) AND ")
            End If
            ' Only when exactly one of Rental and Hanbai is set does HIN_SYU_BNR narrow the rows:
            ' Rental keeps 101 and above, and the other branch keeps values below 101. When
            ' neither is set, the else branch runs as well, so the result matches Hanbai alone.
            If Not (m_Joken.Rental AndAlso m_Joken.Hanbai) Then
                If m_Joken.Rental Then
                    sb.AppendLine(" (HNS.HIN_SYU_BNR >= 101) AND ") '202004未レンタル対応
                Else
                    sb.AppendLine(" (HNS.HIN_SYU_BNR < 101) AND ") '202004未レンタル対応
                End If
            End If

            '伝票日付
            If .DenYmdFr <> "" Then
                ' Date bounds are embedded as quoted literals after quote escaping. Each bound is
                ' independent, so giving only From leaves the range open at the top.
                sb.AppendLine(" H.DEN_YMD >= '" & SqlStr(.DenYmdFr) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                sb.AppendLine(" H.DEN_YMD <= '" & SqlStr(.DenYmdTo) & "' AND ")
            End If

            '20221010 add 開始日
            If m_Joken.StartYmdFr <> "" Then
                sb.AppendLine("H.START_YMD >= '" & SqlStr(.StartYmdFr) & "' AND ")
            End If
            If m_Joken.StartYmdTo <> "" Then
                sb.AppendLine("H.START_YMD <= '" & SqlStr(.StartYmdTo) & "' AND ")
            End If
            '20221010 add 配達日
            If m_Joken.HaitYmdFr <> "" Then
                sb.AppendLine("H.HAIT_YMD >= '" & SqlStr(.HaitYmdFr) & "' AND ")
            End If
            If m_Joken.HaitYmdTo <> "" Then
                sb.AppendLine("H.HAIT_YMD <= '" & SqlStr(.HaitYmdTo) & "' AND ")
            End If

            '納品状況
            Select Case m_Joken.NouhinState
                ' Zan keeps every line whose flag is not genmSyukkaFl.All. Sumi keeps All and
                ' Itibu, so a partly shipped line appears under both states.
                Case enmJokenNouhin.Zan
                    sb.AppendLine(" B.SYUKKA_FL <> " & genmSyukkaFl.All & " AND ")
                Case enmJokenNouhin.Sumi
                    sb.AppendLine(" (B.SYUKKA_FL = " & genmSyukkaFl.All & " OR ")
                    sb.AppendLine(" B.SYUKKA_FL = " & genmSyukkaFl.Itibu & ") AND ")
            End Select

            '受注No
            If Trim(.JyuNoFr) <> "" Then
                ' Order-number bounds are skipped when blank after trimming. The value is compared
                ' as text with H.JYU_NO.
                sb.AppendLine(" H.JYU_NO >= '" & SqlStr(.JyuNoFr) & "' AND ")
            End If
            If Trim(.JyuNoTo) <> "" Then
                sb.AppendLine(" H.JYU_NO <= '" & SqlStr(.JyuNoTo) & "' AND ")
            End If

            '見積No
            If Trim(.MitNoFr) <> "" Then
                sb.AppendLine("H.MIT_NO >= '" & SqlStr(.MitNoFr) & "' AND ")
            End If
            If Trim(.MitNoTo) <> "" Then
                sb.AppendLine("H.MIT_NO <= '" & SqlStr(.MitNoTo) & "' AND ")
            End If

            '事業所
            If .JigyouCd <> "" Then
                sb.AppendLine(" H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' AND ")
            End If
            '部課
            If .BukaCd <> "" Then
                sb.AppendLine(" H.BUKA_CD = '" & SqlStr(.BukaCd) & "' AND ")
            End If
            '担当者
            If .TanCd <> "" Then
                sb.AppendLine(" H.TAN_CD = '" & SqlStr(.TanCd) & "' AND ")
            End If
            '20221010  add 運送担当者
            If .UnsotanCd <> "" Then
                sb.AppendLine(" H.UNSO_TAN_CD = '" & SqlStr(.UnsotanCd) & "' AND ")
            End If

            '保証請求区分
            If Not (.NyukojiChk And .SyukkojiChk And .MukouCk) Then
                Dim lst As New List(Of String)
                If .NyukojiChk Then lst.Add("TK.HOSYO_SEIQ_FL = " & enmHosyoSeiq.Nyuko)

                If .SyukkojiChk Then lst.Add("TK.HOSYO_SEIQ_FL  = " & enmHosyoSeiq.Syukko)

                If .MukouCk Then lst.Add("TK.HOSYO_SEIQ_FL  = " & enmHosyoSeiq.Mukou)

                If lst.Count = 1 Then
                    sb.AppendLine(lst(0) & " AND ")
                Else
                    For i As Integer = 0 To lst.Count - 1
                        If i = 0 Then
                            sb.Append("(" & lst(i) & " ")
                        ElseIf i = lst.Count - 1 Then
                            sb.AppendLine(" OR " & lst(i) & ") AND  ")
                        Else
                            sb.Append(" OR " & lst(i) & "  ")
                        End If
                    Next
                End If
            End If

            '返却予定日
            If Trim(.HenkYmdFr) <> "" Then
                sb.AppendLine(" B.HENK_YMD >= '" & SqlStr(Trim(.HenkYmdFr)) & "' AND ")
            End If
            If Trim(.HenkYmdTo) <> "" Then
                sb.AppendLine(" B.HENK_YMD <= '" & SqlStr(Trim(.HenkYmdTo)) & "' AND ")
            End If
            '保証日数
            If .HosyonisuFr <> "" Then
                sb.AppendLine(" B.HOSYO_NISSU >= " & SqlNum(.HosyonisuFr) & " AND ")
            End If
            If .HosyonisuTo <> "" Then
                sb.AppendLine(" B.HOSYO_NISSU <= " & SqlNum(.HosyonisuTo) & " AND ")
            End If
            '遊休有効区分
            If Not (.YuukouCheck And .MukouCheck) Then
                Dim lst As New List(Of String)
                If .YuukouCheck Then
                    lst.Add("B.IDLE_VALID_FL = " & genmIdleValidKbn.Valid)
                End If
                If .MukouCheck Then
                    lst.Add("B.IDLE_VALID_FL = " & genmIdleValidKbn.InValid)
                End If
                If lst.Count = 1 Then
                    sb.AppendLine(lst(0) & " AND ")
                Else
                    For i As Integer = 0 To lst.Count - 1
                        If i = 0 Then
                            sb.Append("(" & lst(i) & " ")
                        ElseIf i = lst.Count - 1 Then
                            sb.AppendLine(" OR " & lst(i) & ") AND  ")
                        Else
                            sb.Append(" OR " & lst(i) & "  ")
                        End If
                    Next
                End If
            End If
            '得意先
            If .TokskCdFr <> "" Then
                sb.AppendLine("H.TOKSK_CD >= '" & SqlStr(.TokskCdFr) & "' AND ")
            End If
            If .TokskCdTo <> "" Then
                sb.AppendLine("H.TOKSK_CD <= '" & SqlStr(.TokskCdTo) & "' AND ")
            End If
            '現場
            If .GenbaNm_Like <> "" Then
                ' The site name matches as a substring of either name line. The N prefix keeps
                ' Japanese text a Unicode literal, and SqlStr keeps a quote in the search text
                ' from ending the literal.
                sb.AppendLine(" (H.GENBA_NM1 LIKE N'%" & SqlStr(.GenbaNm_Like) & "%' OR H.GENBA_NM2 LIKE N'%" & SqlStr(.GenbaNm_Like) & "%') AND ")
            End If
            '配達区分
            If .HaitKbn <> "" Then
                sb.AppendLine("B.HAIT_KBN = '" & SqlStr(.HaitKbn) & "' AND ")
            End If
            '先方担当者
            If .Gotantou_Like <> "" Then
                sb.AppendLine(" (H.GOTANTOU LIKE N'%" & SqlStr(.Gotantou_Like) & "%') AND ")
            End If
            '先方注文No
            If .TokskTno_Like <> "" Then
                sb.AppendLine(" (H.TOKSK_TNO LIKE N'%" & SqlStr(.TokskTno_Like) & "%') AND ")
            End If
            '件名
            If .Kenmei_Like <> "" Then
                sb.AppendLine(" H.KENMEI LIKE N'%" & SqlStr(.Kenmei_Like) & "%' AND ")
            End If
            '摘要
            If .Tekiyou_Like <> "" Then
                sb.AppendLine(" H.TEKI_NM LIKE N'%" & SqlStr(.Tekiyou_Like) & "%' AND ")
            End If
            'メモ
            If .Memo_Like <> "" Then
                sb.AppendLine(" (H.MEMO LIKE N'%" & SqlStr(.Memo_Like) & "%') AND ")
            End If
            '取引対象
            If .Torihiki <> enmJokenTorihiki.All Then
                ' The enum's integer goes in unquoted. For example, Cash writes H.GENKAKE_FL = 2.
                sb.AppendLine("H.GENKAKE_FL = " & .Torihiki & " And ")
            End If
            '入力者
            If .InpmanCd <> "" Then
                sb.AppendLine(" H.INPMAN = '" & SqlStr(.InpmanCd) & "' AND ")
            End If
            '更新日付
            If .ChgYmdFr <> "" Then
                ' Update-date bounds are formatted by Com06_DayFmt and widened to whole days, from
                ' 00:00:00 on the first day to 23:59:59 on the last, because CHG_YMD carries a
                ' time.
                sb.AppendLine(" H.CHG_YMD >= '" & SqlStr(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00" & "' AND ")
            End If
            If .ChgYmdTo <> "" Then
                sb.AppendLine(" H.CHG_YMD <= '" & SqlStr(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59" & "' AND ")
            End If
            '20220919  add
            '伝区
            If .DenkuCd <> "" Then
                sb.AppendLine(" B.DENKU_CD = '" & SqlStr(.DenkuCd) & "' AND ")
            End If
            '倉庫
            If .SoukoCd <> "" Then
                sb.AppendLine(" B.SOUKO_CD = '" & SqlStr(.SoukoCd) & "' AND ")
            End If
            '商品
            If .HinCdFr <> "" Then
                sb.AppendLine(" B.HIN_CD >= '" & SqlStr(.HinCdFr) & "' AND ")
            End If
            If .HinCdTo <> "" Then
                sb.AppendLine(" B.HIN_CD <= '" & SqlStr(.HinCdTo) & "' AND ")
            End If
            '品名
            If .Hinmei_Like <> "" Then
                sb.AppendLine(" (B.HIN_NM1 LIKE N'%" & SqlStr(.Hinmei_Like) & "%') AND ")
            End If
            '規格・型番
            If .HinNm2_Like <> "" Then
                sb.AppendLine(" (B.KIKAKU LIKE N'%" & SqlStr(.HinNm2_Like) & "%') AND ")
            End If
            ' Up to three product types are collected into one IN list, and blank ones are
            ' skipped. For example, codes 01 and 03 give B.HIN_SYU_CD IN ('01' , '03'). With none
            ' given, no condition is added.
            tmp = ""
            If .HinSyuCd1 <> "" Then
                tmp = "'" & SqlStr(.HinSyuCd1) & "'"
            End If
            If .HinSyuCd2 <> "" Then
                If tmp = vbNullString Then
                    tmp = "'" & SqlStr(.HinSyuCd2) & "'"
                Else
                    tmp &= " , '" & SqlStr(.HinSyuCd2) & "'"
                End If
            End If
            If .HinSyuCd3 <> "" Then
                If tmp = vbNullString Then
                    tmp = "'" & SqlStr(.HinSyuCd3) & "'"
                Else
                    tmp &= " , '" & SqlStr(.HinSyuCd3) & "'"
                End If
            End If
            If Not tmp = vbNullString Then
                sb.AppendLine(" B.HIN_SYU_CD IN (" & tmp & ") AND ")
            End If

            '数量
            If .SurFr <> "" Then
                sb.AppendLine(" B.SUR >= " & SqlNum(.SurFr) & " AND ")
            End If
            If .SurTo <> "" Then
                sb.AppendLine(" B.SUR <= " & SqlNum(.SurTo) & " AND ")
            End If
            '単価
            If .TankaFr <> "" Then
                sb.AppendLine(" B.TANKA >= " & SqlNum(.TankaFr) & " AND ")
            End If
            If .TankaTo <> "" Then
                sb.AppendLine(" B.TANKA <= " & SqlNum(.TankaTo) & " AND ")
            End If
            '金額
            If .KinFr <> "" Then
                sb.AppendLine(" B.KIN >= " & SqlNum(.KinFr) & " AND ")
            End If
            If .KinTo <> "" Then
                sb.AppendLine(" B.KIN <= " & SqlNum(.KinTo) & " AND ")
            End If
            '仕入先 'add 20220919
            If (Not .SirskCd = vbNullString) Then
                sb.AppendLine(" B.SIRSK_CD = '" & SqlStr(.SirskCd) & "' AND ")
            End If
            '仕入先指定ありのみ
            If (.Sirsk_Ari_Chk = True) Then
                sb.AppendLine(" B.SIRSK_CD <> '' AND ")
            End If
            '備考
            If (Not .Bikou_Like = vbNullString) Then
                sb.AppendLine(" B.BIKOU LIKE N'%" & SqlStr(.Bikou_Like) & "%' AND ")
            End If
            'マーク
            If (Not .Mark = vbNullString) Then
                ' The mark is parsed as a number through SqlNum. Text that is not a number throws,
                ' and the calling method's Catch turns the exception into an error result.
                sb.AppendLine(" B.CHECK_MK = " & SqlNum(.Mark) & " AND ")
            End If
            '得意先区分１～５ 'add 20220919
            If (Not .TokskKbn1 = vbNullString) Then
                sb.AppendLine(" TK.TOKSK_KBN1 = '" & SqlStr(.TokskKbn1) & "' AND ")
            End If
            If (Not .TokskKbn2 = vbNullString) Then
                sb.AppendLine(" TK.TOKSK_KBN2 = '" & SqlStr(.TokskKbn2) & "' AND ")
            End If
            If (Not .TokskKbn3 = vbNullString) Then
                sb.AppendLine(" TK.TOKSK_KBN3 = '" & SqlStr(.TokskKbn3) & "' AND ")
            End If
            If (Not .TokskKbn4 = vbNullString) Then
                sb.AppendLine(" TK.TOKSK_KBN4 = '" & SqlStr(.TokskKbn4) & "' AND ")
            End If
            If (Not .TokskKbn5 = vbNullString) Then
                sb.AppendLine(" TK.TOKSK_KBN5 = '" & SqlStr(.TokskKbn5) & "' AND ")
            End If
            '得意先分類 - 得意先締日 - 得意先事業所 - 得意先部課 - 得意先担当者'add 20220919
            If (Not .TokskBnrCd = vbNullString) Then
                sb.AppendLine(" TK.TOKSK_BNR_CD = '" & SqlStr(.TokskBnrCd) & "' AND ")
            End If
            If (Not .TokskSime = vbNullString) Then
                ' A closing day entered as 0 or 00 is written as 0, so both spellings select the
                ' same customers. Any other value is compared as typed.
                If .TokskSime = "0" Or .TokskSime = "00" Then
                    sb.AppendLine(" TK.SIME_YMD1 = '" & "0" & "' AND ")
                Else
                    sb.AppendLine("TK.SIME_YMD1 = '" & SqlStr(.TokskSime) & "' AND ")
                End If
            End If
            If (Not .TokJigyouCd = vbNullString) Then
                sb.AppendLine(" TK.JIGYOU_CD = '" & SqlStr(.TokJigyouCd) & "' AND ")
            End If
            If (Not .TokBukaCd = vbNullString) Then
                ' The customer-department filter takes the department from the customer's
                ' sales-staff record TokTN, not from the customer row, so MakeJoinTblSQL joins
                ' M29_TANTO a second time as TokTN.
                sb.AppendLine(" TokTN.BUKA_CD = '" & SqlStr(.TokBukaCd) & "' AND ")
            End If
            If (Not .TokTanCd = vbNullString) Then
                sb.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(.TokTanCd) & "' AND ")
            End If

            '商品区分１～５ 'add 20220919
            If (Not .HinKbn1 = vbNullString) Then
                sb.AppendLine(" HN.HIN_KBN1 = '" & SqlStr(.HinKbn1) & "' AND ")
            End If
            If (Not .HinKbn2 = vbNullString) Then
                sb.AppendLine(" HN.HIN_KBN2 = '" & SqlStr(.HinKbn2) & "' AND ")
            End If
            If (Not .HinKbn3 = vbNullString) Then
                sb.AppendLine(" HN.HIN_KBN3 = '" & SqlStr(.HinKbn3) & "' AND ")
            End If
            If (Not .HinKbn4 = vbNullString) Then
                sb.AppendLine(" HN.HIN_KBN4 = '" & SqlStr(.HinKbn4) & "' AND ")
            End If
            If (Not .HinKbn5 = vbNullString) Then
                sb.AppendLine(" HN.HIN_KBN5 = '" & SqlStr(.HinKbn5) & "' AND ")
            End If

            '商品分類１～３
            If (Not .HinBnrCd1 = vbNullString) Then
                sb.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlStr(.HinBnrCd1) & "' AND ")
            End If
            If (Not .HinBnrCd2 = vbNullString) Then
                sb.AppendLine("HN.HIN_BNR_CD2 = '" & SqlStr(.HinBnrCd2) & "' AND ")
            End If
            If (Not .HinBnrCd3 = vbNullString) Then
                sb.AppendLine("HN.HIN_BNR_CD3 = '" & SqlStr(.HinBnrCd3) & "' AND ")
            End If
            ' Without tax, rows whose slip type has DN.ZEIDEN_FL equal to enmZeiDen.Syoshu are
            ' excluded. This works together with the ZEIDEN_FL test MakeJoinTblSQL puts on the DN
            ' join.
            If .ZeiKomi = False Then
                sb.AppendLine(" NOT DN.ZEIDEN_FL = " & enmZeiDen.Syoshu & " AND ")
            End If
        End With

        Return sb.ToString
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に引用符をエスケープ
    ''' </summary>
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Doubles single quotes so the value stays inside one quoted literal. For example, a'b
        ' becomes a''b. Nothing becomes an empty string, so a field that was never initialised
        ' still builds valid SQL.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' SQL数値リテラル用に数値として解釈して書式化
    ''' </summary>
    Private Function SqlNum(ByVal PI_Value As String) As String
        ' Parses with the invariant culture and the Number style, which accepts a sign, a decimal
        ' point and thousands separators, and prints the value without grouping. For example,
        ' 1,234.5 becomes 1234.5. Text that is not a number throws FormatException, and the
        ' caller's Catch reports it.
        Return Decimal.Parse(PI_Value, System.Globalization.NumberStyles.Number, _
                             System.Globalization.CultureInfo.InvariantCulture) _
                      .ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' メイン結合テーブルSQL作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeJoinTblSQL() As String
        ' Joins the order header, the detail lines from MakeJoinTblSQL_Bd and the master tables
        ' that the select list and MakeJokenSQL refer to. Optional joins follow the flags GetData
        ' sets: the work table for remaining quantities, and grouped shipments for return figures.
        Dim sb As New System.Text.StringBuilder

        ' The header H drives the query, and almost every join also matches gstrKaiCd, so rows of
        ' another company never pair up.
        sb.AppendLine("D06_JYU_HD AS H ")

        sb.Append(MakeJoinTblSQL_Bd())

        ' Customer and slip type are inner joins, so a line whose customer or slip type is missing
        ' from the master drops out. The other masters are left joins that only supply names.
        sb.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                                                " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("LEFT JOIN M33_GENBA AS GE ON " & _
                                                " GE.TOKSK_CD = H.TOKSK_CD AND " & _
                                                "GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                    " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' With a delivery-state filter or tax-excluded output, ZEIDEN_FL = 0 is added to the inner
        ' slip-type join. A line whose slip type has any other flag value then drops out
        ' completely, which is stricter than the single-value test in MakeJokenSQL.
        If (m_Joken.NouhinState = enmJokenNouhin.Zan Or m_Joken.NouhinState = enmJokenNouhin.Sumi) Or _
            m_Joken.ZeiKomi = False Then
            sb.AppendLine(" AND DN.ZEIDEN_FL = 0 ")
        End If

        ' The work table is read only for this terminal's rows (TANID gstrTanmatu) and company, so
        ' runs on other terminals do not mix in. MakeWkTbl_Syukka must have refilled it first.
        If (m_Joken.NouhinState = enmJokenNouhin.Zan) Or m_Joken.NeedZanSyukei Then
            sb.AppendLine("LEFT JOIN WLU06_JYUTYU_SYUKKA AS SYUKKA ON ")
            sb.AppendLine(" SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ AND ")
            sb.AppendLine(" SYUKKA.TANID = '" & gstrTanmatu & "' AND SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M29_TANTO AS USTN ON USTN.TAN_CD = H.UNSO_TAN_CD AND USTN.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Delivery-type names come from M37_HAIHEN entries of kind genmKB_HAIHEN.Haisya only, so a
        ' code with no entry of that kind shows no name.
        sb.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON " & _
                                                " HaitKB.HAIHEN_FL =  " & genmKB_HAIHEN.Haisya & " AND " & _
                                                " HaitKB.HAIHEN_CD = B.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON " & _
                                                " KZ.KAZEI = B.KAZEI_CD ")
        sb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                                                " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                                                " SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " & _
                                                " SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                                                " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The class tables form a hierarchy. Level 2 is matched on its parent class-1 code as well
        ' as its own code, and level 3 on both parents, so an equal lower code under different
        ' parents resolves to the right name.
        sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " & _
                                                " HNB1.HIN_BNR_KBN = '1' AND " & _
                                                " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " & _
                                                " HNB2.HIN_BNR_KBN = '2' AND " & _
                                                " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                                " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " & _
                                                " HNB3.HIN_BNR_KBN = '3' AND " & _
                                                " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                                " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " & _
                                                " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON " & _
                                                "TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' D08 rows are summed per order line (one row however many shipments it had; HEN_SUMI_FL
        ' 0 while any shipment is still out), and only detail rows (GYO_SYU_FL Meisai) take part.
        If m_Joken.NeedJoinD08 Or m_Joken.HenZanNomi Then
            sb.AppendLine("LEFT JOIN (SELECT KAISYA_CD, JDATA_NO, JMEI_SEQ, SUM(HEN_SUMI_SUR) AS HEN_SUMI_SUR, MIN(HEN_SUMI_FL) AS HEN_SUMI_FL " & _
                                    "FROM D08_SYUKKA GROUP BY KAISYA_CD, JDATA_NO, JMEI_SEQ) AS D08 ON " & _
                                    "B.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & " AND " & _
                                    " D08.JDATA_NO = B.JDATA_NO AND D08.JMEI_SEQ = B.JMEI_SEQ AND " & _
                                    "D08.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        Return sb.ToString
    End Function
    ''' <summary>
    ''' Builds the join that gives alias B. Each detail line (GYO_SYU_FL Meisai) is paired with the
    ''' base-charge line (KihonLine) that shares its JDATA_NO and JMEI_SEQ. Base-charge lines never
    ''' become rows of their own; their figures arrive as KIHON_ columns and are zero when the
    ''' detail has none. For example, a line whose base-charge line has KIN 500 yields one B row
    ''' with KIHON_KIN 500.
    ''' </summary>
    Public Function MakeJoinTblSQL_Bd() As String
        Dim sb As New System.Text.StringBuilder

        ' The empty lines before and after keep the join text from running into whatever the
        ' caller appended just before or after it.
        sb.AppendLine("")
        sb.AppendLine("INNER JOIN (SELECT ")
        sb.AppendLine("  IsNull(Kihon.TANKA, 0) AS KIHON_TANKA, IsNull(Kihon.KIN, 0) AS KIHON_KIN, ")
        sb.AppendLine("  IsNull(Kihon.ZEIOFF, 0) AS KIHON_ZEIOFF, IsNull(Kihon.ZEI, 0) AS KIHON_ZEI, IsNull(Kihon.IKKATUZEI, 0) AS KIHON_IKKATUZEI, ")
        sb.AppendLine("  IsNull(Kihon.GENTANKA, 0) AS KIHON_GENTANKA, ")
        sb.AppendLine("  IsNull(Kihon.GENKA, 0) AS KIHON_GENKA, ")
        sb.AppendLine("  Normal.* ")
        sb.AppendLine(" FROM ")
        sb.AppendLine("  (SELECT * FROM D07_JYU_BD WHERE GYO_SYU_FL = " & genmGyoSyuFl.Meisai & ") AS Normal ")
        sb.AppendLine(" LEFT JOIN ")
        sb.AppendLine("  (SELECT * FROM D07_JYU_BD WHERE GYO_SYU_FL = " & genmGyoSyuFl.KihonLine & ") AS Kihon ON ")
        sb.AppendLine("  Kihon.JDATA_NO = Normal.JDATA_NO And Kihon.JMEI_SEQ = Normal.JMEI_SEQ AND Kihon.KAISYA_CD = '" & gstrKaiCd & "'")
        sb.AppendLine(") AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine("")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' D08を集計してワークに追加
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeWkTbl_Syukka(ByRef PO_ErrMsg As String) As Integer
        ' Clears and refills WLU06_JYUTYU_SYUKKA for this terminal and company with the shipped
        ' quantity and invoiced amounts of each order line that passes the current filters. The
        ' delete must come first because the insert only adds rows; without it, old rows would
        ' remain under the same keys and the main query's join would pick them up.
        Dim strSQL As New System.Text.StringBuilder
        Dim intRet As Integer
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Only this terminal's rows for this company are removed, so work prepared by other
            ' terminals stays in place.
            strSQL.AppendLine("DELETE FROM WLU06_JYUTYU_SYUKKA WHERE")
            strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            intRet = gcnnMain.RunSql(strSQL.ToString, 0)
            If intRet < 0 Then
                PO_ErrMsg = "受注出荷集計ワークの削除に失敗しました"
                Return lngResult
            End If

            ' Setting Length to 0 empties the builder so the insert statement can reuse it.
            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO WLU06_JYUTYU_SYUKKA (")
            strSQL.AppendLine(" TANID, KAISYA_CD, ")
            strSQL.AppendLine(" JDATA_NO, ")
            strSQL.AppendLine(" JMEI_SEQ, ")
            strSQL.AppendLine(" SYUKKA_SUR, ")
            strSQL.AppendLine(" URI_KIN, ")
            strSQL.AppendLine(" URI_ZEIOFF, ")
            strSQL.AppendLine(" URI_IKKATUZEI, ")
            strSQL.AppendLine(" URI_GENKA ")
            strSQL.AppendLine(" ) ")

            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine(" '" & gstrTanmatu & "', ")
            strSQL.AppendLine(" '" & gstrKaiCd & "', ")
            strSQL.AppendLine(" D08.JDATA_NO, ")
            strSQL.AppendLine(" D08.JMEI_SEQ, ")
            ' Sums per order line over all its shipments. The amount columns fall back to 0 when
            ' no shipment of the line has been invoiced, so MakeGokeiSQL can subtract them
            ' directly.
            strSQL.AppendLine(" SUM(D08.SYUKKA_SUR), ")
            strSQL.AppendLine(" IsNull(SUM(UB.KIN),0), ")
            strSQL.AppendLine(" IsNull(SUM(UB.ZEIOFF),0), ")
            strSQL.AppendLine(" IsNull(SUM(UB.IKKATUZEI),0), ")
            strSQL.AppendLine(" IsNull(SUM(UB.GENKA),0) ")
            strSQL.AppendLine("FROM")
            ' D08 here is the raw shipment table with one row per shipment, and MakeJokenSQL's
            ' return filter reads it under that same alias.
            strSQL.AppendLine("D08_SYUKKA AS D08 ")
            strSQL.AppendLine("INNER JOIN D07_JYU_BD AS B ON " & _
                                    " B.JDATA_NO = D08.JDATA_NO AND " & _
                                    " B.JMEI_SEQ = D08.JMEI_SEQ AND " & _
                                    " B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN D06_JYU_HD AS H ON " & _
                                                    " H.JDATA_NO = B.JDATA_NO AND " & _
                                                    " H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS TK ON " & _
                                                    " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                        " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                                                    " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                                                    " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Invoice rows are summed per shipment, so a shipment billed on several slips still
            ' counts its quantity once. A shipment with no invoice row adds 0 to the amounts
            ' through IsNull.
            strSQL.AppendLine("LEFT JOIN (SELECT KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, SUM(KIN) AS KIN, SUM(ZEIOFF) AS ZEIOFF, SUM(IKKATUZEI) AS IKKATUZEI, SUM(GENKA) AS GENKA " & _
                                    "FROM D12_URI_BD GROUP BY KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ) AS UB ON " & _
                                                    " UB.SYUKKA_DATA_NO = D08.SYUKKA_DATA_NO AND " & _
                                                    " UB.JDATA_NO = D08.JDATA_NO AND " & _
                                                    " UB.JMEI_SEQ = D08.JMEI_SEQ AND " & _
                                                    " UB.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " & _
                                                    " HNB1.HIN_BNR_KBN = '1' AND " & _
                                                    " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " & _
                                                    " HNB2.HIN_BNR_KBN = '2' AND " & _
                                                    " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                                    " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " & _
                                                    " HNB3.HIN_BNR_KBN = '3' AND " & _
                                                    " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                                    " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " & _
                                                    " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TokTN ON")
            strSQL.AppendLine(" TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The same filters as the main query, so the work table holds only lines the report
            ' can show. The company-code test closes MakeJokenSQL's trailing AND.
            strSQL.AppendLine("WHERE " & MakeJokenSQL())
            strSQL.AppendLine(" D08.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Grouping by order and line gives one row per order line. The main query joins on
            ' exactly those two columns, so its lines are not duplicated.
            strSQL.AppendLine("GROUP BY D08.JDATA_NO, D08.JMEI_SEQ ")
            intRet = gcnnMain.RunSql(strSQL.ToString, 0)
            If intRet < 0 Then
                PO_ErrMsg = "受注出荷集計ワークの更新に失敗しました"
                Return lngResult
            End If


            Return 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Loads the summary into PO_ds. It runs MakeGokeiSQL, and when rows come back, SetOtherValue
    ''' adds profit columns and the subtotal and total rows. An empty result is returned as it is,
    ''' with no total row.
    ''' </summary>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, _
                           ByRef PO_ErrMsg As String) As Integer


        Dim intRet As Integer
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Only the Zan state reads the work table in MakeGokeiSQL, where remaining amounts are
            ' ordered minus invoiced, so the table is refilled only then.
            If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                intRet = MakeWkTbl_Syukka(PO_ErrMsg)
                If intRet < 0 Then Exit Try
            End If

            'データ取得
            Dim strSQL As String = MakeGokeiSQL()
            intRet = gcnnMain.ExecuteAdapter(strSQL, PO_ds, "")
            If intRet < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Return lngResult
            End If

            ' SetOtherValue runs only when there are rows, so an empty result gets neither the
            ' profit columns nor a grand-total row.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                '粗利等セット
                intRet = SetOtherValue(PO_ds.Tables(0), PO_ErrMsg)
                If intRet < 0 Then Exit Try
            End If

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return lngResult

    End Function

    ''' <summary>
    ''' The inner query gives each filtered line its three key codes and names plus its amounts; the
    ''' outer query sums them per key combination and sorts by the three codes. Unused levels select
    ''' a single space, so each collapses into one group. KEY_KEI_FL 0 marks data rows, and
    ''' SetOtherValue later removes ZEIOFF and GENKA after deriving profit from them.
    ''' </summary>
    Public Function MakeGokeiSQL() As String
        Dim sb As New System.Text.StringBuilder

        'セレクト
        sb.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        sb.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        sb.AppendLine(" SUM(A.SUR) AS SUR, ")
        sb.AppendLine(" SUM(A.NORMAL_KIN) AS NORMAL_KIN, ")
        sb.AppendLine(" SUM(A.KIHON_KIN) AS KIHON_KIN, ")
        sb.AppendLine(" SUM(A.NORMAL_KIN + A.KIHON_KIN) AS TARGET_KIN, ")
        sb.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GENKA) AS GENKA ")

        sb.AppendLine("FROM ")
        sb.AppendLine("(SELECT ")

        'キー出力
        For i As Integer = 1 To 3
            ' Key texts match SetSortDef, but here each level yields plain expressions without
            ' aliases, because KEYn_CD and KEYn_NM are appended below. The name is empty for
            ' levels whose code already reads as text.
            Dim key_Cd As String = ""
            Dim key_Nm As String = ""
            Select Case m_Joken.Key(i)
                Case "伝票日付"
                    key_Cd = "H.DEN_YMD"
                    key_Nm = ""
                Case "得意先"
                    key_Cd = "H.TOKSK_CD"
                    key_Nm = "IsNull(TK.TOKSK_RM, '')"
                Case "現場"
                    ' For the site key, trimmed codes are joined with a dot. For example, customer
                    ' 100 and site 5 give 100.5. The detail listing's site key joins the untrimmed
                    ' codes without a separator.
                    key_Cd = "(RTRIM(H.TOKSK_CD) + '.' + RTRIM(H.GENBA_CD))"
                    key_Nm = "IsNull(GE.GENBA_RM, ' ')"
                Case "倉庫"
                    key_Cd = "B.SOUKO_CD"
                    key_Nm = "IsNull(SO.SOUKO_RM, '')"
                Case "商品"
                    key_Cd = "B.HIN_CD"
                    key_Nm = "IsNull(HN.HIN_RM, '')"
                Case "受注No"
                    key_Cd = "H.JYU_NO"
                    key_Nm = ""
                Case "見積No"
                    key_Cd = "H.MIT_NO"
                    key_Nm = ""
                Case "開始日"
                    key_Cd = "H.START_YMD"
                    key_Nm = ""

                Case "配達日"
                    key_Cd = "H.HAIT_YMD"
                    key_Nm = ""
                Case "種別"
                    key_Cd = "B.HIN_SYU_CD"
                    key_Nm = "IsNull(HNS.HIN_SYU_RM, ' ')"
                Case "配達区分"
                    key_Cd = "B.HAIT_KBN"
                    key_Nm = "IsNull(HaitKB.HAIHEN_NM, ' ')"
                Case "商品カナ名"
                    key_Cd = "IsNull(HN.HIN_KM, ' ')"
                    key_Nm = ""
                Case gstrHIN_BNR1
                    key_Cd = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    key_Nm = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR2
                    key_Cd = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    key_Nm = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR3
                    key_Cd = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    key_Nm = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case "商品分類全て"
                    key_Cd = "(IsNull(HN.HIN_BNR_CD1, ' ') + ' ' + IsNull(HN.HIN_BNR_CD2, ' ') + ' ' + IsNull(HN.HIN_BNR_CD3, ' '))"
                    key_Nm = "IsNull(HNB1.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB2.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case "担当者"
                    key_Cd = "H.TAN_CD"
                    key_Nm = "IsNull(TN.TAN_RM, '')"
                Case "事業所"
                    key_Cd = "H.JIGYOU_CD"
                    key_Nm = "IsNull(JG.JIGYOU_RM, '')"
                Case "仕入先"
                    key_Cd = "B.SIRSK_CD"
                    key_Nm = "IsNull(SK.SIRSK_RM, ' ')"
                Case Else
                    key_Cd = ""
                    key_Nm = ""
            End Select

            ' An empty expression becomes a constant space, so all six key columns exist and the
            ' outer GROUP BY can name them whatever the sort settings are.
            If key_Cd = "" Then
                sb.AppendLine(" ' ' AS KEY" & i & "_CD, ")
            Else
                sb.AppendLine(" " & key_Cd & " AS KEY" & i & "_CD, ")
            End If
            If key_Nm = "" Then
                sb.AppendLine(" ' ' AS KEY" & i & "_NM, ")
            Else
                sb.AppendLine(" " & key_Nm & " AS KEY" & i & "_NM, ")
            End If
        Next

        '受注残とそれ以外で処理が異なる
        If m_Joken.NouhinState = enmJokenNouhin.Zan Then
            ' Zan figures are remainders: quantity ordered minus shipped, and amounts minus what
            ' has been invoiced. For example, a line with ZEIOFF 10000 of which 4000 is invoiced
            ' contributes 6000. The base charge counts as 0 in this state.
            sb.AppendLine(" (B.SUR - ISNULL(SYUKKA.SYUKKA_SUR, 0)) AS SUR, ")
            If m_Joken.ZeiKomi = True Then
                sb.AppendLine("CASE H.TAX_PROC_FL WHEN " & enmTaxTori.Hasuu & " THEN (B.KIN - ISNULL(SYUKKA.URI_KIN, 0)) ELSE ((B.ZEIOFF + B.IKKATUZEI) - ISNULL((SYUKKA.URI_ZEIOFF + SYUKKA.URI_IKKATUZEI), 0)) END AS NORMAL_KIN, ")
            Else
                sb.AppendLine(" (B.ZEIOFF - ISNULL(SYUKKA.URI_ZEIOFF, 0)) AS NORMAL_KIN, ")
            End If
            sb.AppendLine(" 0 AS KIHON_KIN, ")
            sb.AppendLine(" (B.ZEIOFF - ISNULL(SYUKKA.URI_ZEIOFF, 0)) AS ZEIOFF, ")
            sb.AppendLine(" (B.GENKA - ISNULL(SYUKKA.URI_GENKA, 0)) AS GENKA ")
        Else
            ' In the other states the full line amounts are used. ZEIOFF and GENKA include the
            ' base-charge line, so the profit SetOtherValue derives covers both.
            sb.AppendLine(" (B.SUR) AS SUR, ")
            If m_Joken.ZeiKomi = True Then
                sb.AppendLine("CASE H.TAX_PROC_FL WHEN " & enmTaxTori.Hasuu & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS NORMAL_KIN,")
                sb.AppendLine("CASE H.TAX_PROC_FL WHEN " & enmTaxTori.Hasuu & " THEN B.KIHON_KIN ELSE (B.KIHON_ZEIOFF+B.KIHON_IKKATUZEI) END AS KIHON_KIN,")
            Else
                sb.AppendLine(" (B.ZEIOFF) AS NORMAL_KIN, ")
                sb.AppendLine(" (B.KIHON_ZEIOFF) AS KIHON_KIN, ")
            End If
            ' ZEIOFF and GENKA stay tax-excluded even when tax is included, so the profit rate
            ' does not depend on the tax setting.
            sb.AppendLine(" (B.ZEIOFF + B.KIHON_ZEIOFF) AS ZEIOFF, ")
            sb.AppendLine(" (B.GENKA + B.KIHON_GENKA) AS GENKA ")
        End If

        sb.AppendLine("FROM ")
        sb.Append(MakeJoinTblSQL())

        'ＷＨＥＲＥ
        sb.Append("WHERE " & MakeJokenSQL())
        sb.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        sb.AppendLine(") AS A ")
        sb.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        sb.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Walks the grouped rows in order, formats date keys, adds ARARI and ARARI_RITU, and inserts a
    ''' subtotal row wherever key values change. It then appends the last subtotals and the grand
    ''' total. Subtotals per key 1 and key 2 exist only when Key(3) is set, and subtotals per key 1
    ''' only when Key(2) is set. It shows progress, can be cancelled, and displays any error in its
    ''' Finally block.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim lngResult As Integer = -255
        Dim Row As DataRow

        Try
            ' m_Goukei2 totals the current key-1 and key-2 group, m_Goukei1 the current key-1
            ' group and m_Goukei3 every data row. They start with empty keys, so the first row
            ' always counts as a change of group.
            Dim m_Goukei1, m_Goukei2, m_Goukei3 As New GoukeiStruct
            m_Goukei3.Initialize()
            m_Goukei1.Initialize()
            m_Goukei2.Initialize()

            ' The profit columns are added to the loaded table so that SetDataRow and the closing
            ' rows can fill them.
            PO_dt.Columns.Add("ARARI", System.Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("ARARI_RITU", System.Type.GetType("System.String"))

            Dim RowIdx As Integer = 0
            Do While RowIdx < PO_dt.Rows.Count
                Row = PO_dt.Rows(RowIdx)

                For i As Integer = 1 To 3
                    ' Date keys are reformatted for display through Com06_99toDD and Com06_DayFmt,
                    ' and blank ones become a single space. The group comparisons below then use
                    ' the formatted text.
                    If m_Joken.Key(i) = "伝票日付" Or _
                        m_Joken.Key(i) = "開始日" Or _
                        m_Joken.Key(i) = "配達日" Or m_Joken.Key(i) = "返却予定日" Then

                        If Row("KEY" & i & "_CD").ToString.Trim = "" Then
                            Row("KEY" & i & "_CD") = " "
                        Else
                            Row("KEY" & i & "_CD") = Com06_DayFmt(Com06_99toDD(Row("KEY" & i & "_CD").ToString))
                        End If
                    End If
                Next

                ' Profit per row is ZEIOFF minus GENKA. For example, 6000 - 4500 gives 1500 and a
                ' rate of 25%.
                Row("ARARI") = CDec(Row("ZEIOFF")) - CDec(Row("GENKA"))
                Row("ARARI_RITU") = CalcArariRituStr(Row("ZEIOFF"), Row("GENKA"))

                ' Trace with three keys and rows (A,x), (A,y), (B,x): subtotal A/x is inserted
                ' before (A,y); before (B,x) come subtotal A/y and then subtotal A, the inner
                ' level first. After the loop, B/x, B and the grand total are appended.
                If m_Joken.Key(3) <> "" Then
                    If (CStr(Row("KEY1_CD")) <> m_Goukei2.Key1Cd Or CStr(Row("KEY2_CD")) <> m_Goukei2.Key2Cd) Then
                        ' No subtotal goes before the first row, because nothing has been totalled
                        ' yet.
                        If RowIdx <> 0 Then
                            Dim newRow As DataRow = PO_dt.NewRow
                            m_Goukei2.SetDataRow(2, newRow)
                            ' The subtotal is inserted at the current row's index, which pushes
                            ' that row down by one. The increment points RowIdx back at the same
                            ' data row, so inserted rows are never read as data, where their empty
                            ' ZEIOFF and GENKA would fail CDec.
                            PO_dt.Rows.InsertAt(newRow, RowIdx)
                            RowIdx += 1

                        End If
                        m_Goukei2.Initialize(Row("KEY1_CD"), Row("KEY1_NM"), Row("KEY2_CD"), Row("KEY2_NM"))
                    End If
                    m_Goukei2.SetValueFromDataRow(Row)
                End If


                If m_Joken.Key(2) <> "" Then
                    If (CStr(Row("KEY1_CD")) <> m_Goukei1.Key1Cd) Then
                        If RowIdx <> 0 Then
                            Dim newRow As DataRow = PO_dt.NewRow
                            m_Goukei1.SetDataRow(1, newRow)
                            PO_dt.Rows.InsertAt(newRow, RowIdx)
                            RowIdx += 1
                        End If
                        m_Goukei1.Initialize(Row("KEY1_CD"), Row("KEY1_NM"))
                    End If
                    m_Goukei1.SetValueFromDataRow(Row)
                End If

                ' The grand total adds every data row exactly once. Inserted subtotal rows are
                ' stepped over and never added.
                m_Goukei3.SetValueFromDataRow(Row)
                RowIdx += 1
                ' Progress is measured against the current row count, which grows as subtotals are
                ' inserted.
                m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, RowIdx)
                Application.DoEvents()
                ' Cancelling returns -255 with a message, and Finally shows that message.
                ' Subtotals already inserted stay in the table.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Return lngResult
                End If
            Loop

            ' The two columns are removed before the positional Rows.Add calls below. Those calls
            ' pass 13 values that match the remaining column order, KEY_KEI_FL through ARARI_RITU.
            PO_dt.Columns.Remove("ZEIOFF")
            PO_dt.Columns.Remove("GENKA")

            ' Closing subtotals for the last groups come in the same order as inside the loop:
            ' level 2 first, then level 1.
            If m_Joken.Key(3) <> "" Then
                PO_dt.Rows.Add( _
                    1, m_Goukei2.Key1Cd, m_Goukei2.Key1Nm, m_Goukei2.Key2Cd, "計", "", "", m_Goukei2.Sur, m_Goukei2.NormalKin, m_Goukei2.KihonKin, m_Goukei2.Kin, m_Goukei2.Zeioff - m_Goukei2.Genka, CalcArariRituStr(m_Goukei2.Zeioff, m_Goukei2.Genka))
            End If
            If m_Joken.Key(2) <> "" Then
                PO_dt.Rows.Add( _
                    1, m_Goukei1.Key1Cd, "計", "", "", "", "", m_Goukei1.Sur, m_Goukei1.NormalKin, m_Goukei1.KihonKin, m_Goukei1.Kin, m_Goukei1.Zeioff - m_Goukei1.Genka, CalcArariRituStr(m_Goukei1.Zeioff, m_Goukei1.Genka))
            End If
            ' The grand total carries flag 0, like data rows, and its label in KEY1_CD is built
            ' from gstrKaiRyk.
            PO_dt.Rows.Add( _
                0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", m_Goukei3.Sur, m_Goukei3.NormalKin, m_Goukei3.KihonKin, m_Goukei3.Kin, m_Goukei3.Zeioff - m_Goukei3.Genka, CalcArariRituStr(m_Goukei3.Zeioff, m_Goukei3.Genka))

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name

        Finally
            ' Any message set on the way out, including cancel and exceptions, is shown here as
            ' well as returned to the caller.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "受注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Running totals for one group plus the keys that identify it. Initialize starts a new group,
    ''' SetValueFromDataRow adds one data row, and SetDataRow writes the group out as a subtotal
    ''' row.
    ''' </summary>
    Public Structure GoukeiStruct
        Public Key1Cd As String
        Public Key1Nm As String
        Public Key2Cd As String
        Public Key2Nm As String
        Public Key3Cd As String
        Public Key3Nm As String

        Public Sur As Decimal
        Public NormalKin As Decimal
        Public KihonKin As Decimal
        Public Kin As Decimal
        Public Zeioff As Decimal
        Public Genka As Decimal

        Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "", _
                                Optional ByVal PI_Key1Nm As String = "", _
                                Optional ByVal PI_Key2Cd As String = "", _
                                Optional ByVal PI_Key2Nm As String = "", _
                                Optional ByVal PI_Key3Cd As String = "", _
                                Optional ByVal PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm
            Sur = 0
            NormalKin = 0
            KihonKin = 0
            Kin = 0
            Zeioff = 0
            Genka = 0
        End Sub

        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)
            ' Each value is converted with CDec, so a DBNull in any of these six columns throws.
            ' SetOtherValue therefore passes only data rows here.
            Sur += CDec(PI_DataRow("SUR"))
            NormalKin += CDec(PI_DataRow("NORMAL_KIN"))
            KihonKin += CDec(PI_DataRow("KIHON_KIN"))
            ' Kin is the reported amount, normal plus base charge, the same as TARGET_KIN in
            ' MakeGokeiSQL. Zeioff and Genka are kept only to derive the profit.
            Kin += CDec(PI_DataRow("NORMAL_KIN")) + CDec(PI_DataRow("KIHON_KIN"))

            Zeioff += CDec(PI_DataRow("ZEIOFF"))
            Genka += CDec(PI_DataRow("GENKA"))
        End Sub

        ''' <summary>
        ''' Writes the stored keys and sums into the given row with KEY_KEI_FL 1 and puts 計 into the
        ''' name column of level PI_KeyNo. Any other number leaves the names untouched. The row must
        ''' already have the ARARI and ARARI_RITU columns, so this can only run after SetOtherValue
        ''' has added them.
        ''' </summary>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm
            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select
            PO_DataRow("SUR") = Sur
            PO_DataRow("NORMAL_KIN") = NormalKin
            PO_DataRow("KIHON_KIN") = KihonKin
            PO_DataRow("TARGET_KIN") = Kin
            PO_DataRow("ARARI") = Zeioff - Genka
            PO_DataRow("ARARI_RITU") = CalcArariRituStr(Zeioff, Genka)

        End Sub
    End Structure

    ''' <summary>
    ''' Returns the gross-profit rate as whole-percent text, passing the rounding mode Down to
    ''' Com07_RoundDecimal. For example, sales 1000 and cost 750 give 25%.
    ''' </summary>
    Private Function CalcArariRituStr(ByVal PI_Zeioff As Decimal, ByRef PI_Genka As Decimal) As String
        ' Zero sales returns empty text instead of dividing by zero.
        If PI_Zeioff = 0 Then
            Return ""
        Else
            Return Com07_RoundDecimal((PI_Zeioff - PI_Genka) / PI_Zeioff * 100, 0, Com07_RoundKbn.Down, False) & "%"
        End If
    End Function

    ''' <summary>
    ''' 受注明細表　条件ファイル保存
    ''' </summary>
    ''' <param name="PI_JokenNm"></param>
    ''' <param name="PI_Joken"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveUserJoken(ByRef PI_JokenNm As String, _
                             ByRef PI_Joken As Joken, _
                             ByRef PO_ErrMsg As String) As Integer
        ' Writes one C15_UNYO row per setting under keys of the form Joken{n}_{field}. n is the
        ' number GetJokenNo finds for the name, or the one GetNewJokenNo issues. For example,
        ' condition 3's first sort key is stored as Joken3_Key1. Each key is updated first and
        ' inserted only when the update does not report a single row.
        Dim lngResult As Integer = -255
        Dim JokenNo As Integer
        Dim ret As Integer
        Dim chk As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim rtn As Com01Def.Com01Err
        Dim dsT As DataSet = Nothing
        Dim lstKey As New List(Of String)
        Dim lstNm As New List(Of String)
        Dim lstVal As New List(Of String)

        ret = 0

        Try

            chk = GetJokenNo(PI_JokenNm, ret, PO_ErrMsg)
            If chk < 0 Then Return lngResult

            ' A result of 15 from GetJokenNo is handled as a name with no number yet, so a new
            ' number is obtained. SetUserJoken reports the same result as a deleted condition.
            If chk = 15 Then
                chk = GetNewJokenNo(ret, PO_ErrMsg)
                If chk < 0 Then Return lngResult
            End If

            JokenNo = ret
            Dim KeyPrefix As String = "Joken" & JokenNo & "_"


            'サーバー側でcnterをカウントするとき、ロックしてカウントする
            strSql.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            strSql.AppendLine(" TAN_CD = '' AND ")
            strSql.AppendLine(" PG_ID = 'LU06' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            dsT = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSql.ToString, dsT, "")
            If rtn < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Return lngResult
            End If
            ' The locking query's dataset is not read, so it is released straight away.
            dsT.Dispose()
            dsT = Nothing


            lstKey.Add(KeyPrefix & "JokenNm")
            lstNm.Add("条件名")
            lstVal.Add(PI_Joken.JokenNm)
            ' Key(1) to Key(3) are stored and index 0 is skipped. SetUserJoken reads back the same
            ' range.
            For i As Integer = 1 To PI_Joken.Key.Length - 1
                lstKey.Add(KeyPrefix & "Key" & i)
                lstNm.Add("並べ替え順" & i)
                lstVal.Add(PI_Joken.Key(i))
            Next

            ' GokeiOn is stored from index 0, so all four flags are written.
            For i As Integer = 0 To PI_Joken.GokeiOn.Length - 1
                lstKey.Add(KeyPrefix & "GokeiOn" & i)
                lstNm.Add("合計行表示" & i)
                If PI_Joken.GokeiOn(i) Then
                    lstVal.Add("1")
                Else
                    lstVal.Add("0")
                End If

            Next
            lstKey.Add(KeyPrefix & "SyukeiGokei")
            lstNm.Add("集計タイプ")
            ' Booleans are stored as 1 or 0. SetUserJoken treats any value other than 1 as False.
            If PI_Joken.SyukeiGokei Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If
            lstKey.Add(KeyPrefix & "LineCount")
            lstNm.Add("出力形式")
            lstVal.Add(PI_Joken.LineCount.ToString)


            lstKey.Add(KeyPrefix & "ZeiKomi")
            lstNm.Add("税込み")
            If PI_Joken.ZeiKomi Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            ' This key is always written as 1. No field of Joken backs it.
            lstKey.Add(KeyPrefix & "ReadKihon")
            lstNm.Add("取得　基本料")
            lstVal.Add("1")

            lstKey.Add(KeyPrefix & "HenZanNomi")
            lstNm.Add("取得　返却残ありのみ")
            If PI_Joken.HenZanNomi Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "Rental")
            lstNm.Add("取得　レンタル品")
            If PI_Joken.Rental Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "Hanbai")
            lstNm.Add("取得　販売品")
            If PI_Joken.Hanbai Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "NouhinState")
            lstNm.Add("納品状況")
            ' The enum is stored as its integer text, for example 1 for Zan. SetUserJoken assigns
            ' it back through implicit conversion.
            lstVal.Add(CInt(PI_Joken.NouhinState).ToString)

            lstKey.Add(KeyPrefix & "Hyoji_1")
            lstNm.Add("表示項目１行目")
            ' Display cells are stored as their IDs, each followed by a comma, for example
            ' 受注No,伝票日付,. Headings, widths and SQL are rebuilt by MakeCellDef on load, so only the
            ' ID and the order survive.
            Dim valStr As String = ""
            For i As Integer = 0 To PI_Joken.Hyoji_1.Count - 1
                valStr &= PI_Joken.Hyoji_1(i).ID & ","
            Next
            lstVal.Add(valStr)

            lstKey.Add(KeyPrefix & "Hyoji_2")
            lstNm.Add("表示項目２行目")
            valStr = ""
            For i As Integer = 0 To PI_Joken.Hyoji_2.Count - 1
                valStr &= PI_Joken.Hyoji_2(i).ID & ","
            Next
            lstVal.Add(valStr)

            lstKey.Add(KeyPrefix & "JyuNoFr")
            lstNm.Add("受注NoFrom")
            lstVal.Add(PI_Joken.JyuNoFr)

            lstKey.Add(KeyPrefix & "JyuNoTo")
            lstNm.Add("受注NoTo")
            lstVal.Add(PI_Joken.JyuNoTo)

            lstKey.Add(KeyPrefix & "MitNoFr")
            lstNm.Add("見積NoFrom")
            lstVal.Add(PI_Joken.MitNoFr)

            lstKey.Add(KeyPrefix & "MitNoTo")
            lstNm.Add("見積NoTo")
            lstVal.Add(PI_Joken.MitNoTo)

            lstKey.Add(KeyPrefix & "JigyouCd")
            lstNm.Add("事業所")
            lstVal.Add(PI_Joken.JigyouCd)

            lstKey.Add(KeyPrefix & "BukaCd")
            lstNm.Add("部課")
            lstVal.Add(PI_Joken.BukaCd)

            lstKey.Add(KeyPrefix & "TanCd")
            lstNm.Add("担当者")
            lstVal.Add(PI_Joken.TanCd)

            lstKey.Add(KeyPrefix & "TokskCdFr")
            lstNm.Add("得意先From")
            lstVal.Add(PI_Joken.TokskCdFr)

            lstKey.Add(KeyPrefix & "TokskCdTo")
            lstNm.Add("得意先To")
            lstVal.Add(PI_Joken.TokskCdTo)


            lstKey.Add(KeyPrefix & "GenbaNm_Like")
            lstNm.Add("現場名")
            lstVal.Add(PI_Joken.GenbaNm_Like)

            lstKey.Add(KeyPrefix & "HaitKbn")
            lstNm.Add("配達区分コード")
            lstVal.Add(PI_Joken.HaitKbn)

            lstKey.Add(KeyPrefix & "Gotantou_Like")
            lstNm.Add("先方担当者")
            lstVal.Add(PI_Joken.Gotantou_Like)

            lstKey.Add(KeyPrefix & "TokskTno_Like")
            lstNm.Add("先方注文No")
            lstVal.Add(PI_Joken.TokskTno_Like)


            lstKey.Add(KeyPrefix & "Kenmei_Like")
            lstNm.Add("件名")
            lstVal.Add(PI_Joken.Kenmei_Like)

            lstKey.Add(KeyPrefix & "Tekiyou_Like")
            lstNm.Add("摘要")
            lstVal.Add(PI_Joken.Tekiyou_Like)

            lstKey.Add(KeyPrefix & "Memo_Like")
            lstNm.Add("メモ")
            lstVal.Add(PI_Joken.Memo_Like)

            lstKey.Add(KeyPrefix & "Torihiki")
            lstNm.Add("取引対象")
            lstVal.Add(CStr(PI_Joken.Torihiki))

            lstKey.Add(KeyPrefix & "InpmanCd")
            lstNm.Add("入力者")
            lstVal.Add(PI_Joken.InpmanCd)

            lstKey.Add(KeyPrefix & "ChgYmdFr")
            lstNm.Add("更新日From")
            lstVal.Add(PI_Joken.ChgYmdFr)

            lstKey.Add(KeyPrefix & "ChgYmdTo")
            lstNm.Add("更新日To")
            lstVal.Add(PI_Joken.ChgYmdTo)

            lstKey.Add(KeyPrefix & "UnsotanCd")
            lstNm.Add("運送担当者")
            lstVal.Add(PI_Joken.UnsotanCd)

            lstKey.Add(KeyPrefix & "NyukojiChk")
            lstNm.Add("保証請求区分_入庫時")
            If PI_Joken.NyukojiChk Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "SyukkojiChk")
            lstNm.Add("保証請求区分_出庫時")
            If PI_Joken.SyukkojiChk Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "MukouCk")
            lstNm.Add("保証請求区分_無効")
            If PI_Joken.MukouCk Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "DenkuCd")
            lstNm.Add("伝区")
            lstVal.Add(PI_Joken.DenkuCd)

            lstKey.Add(KeyPrefix & "SoukoCd")
            lstNm.Add("倉庫")
            lstVal.Add(PI_Joken.SoukoCd)

            lstKey.Add(KeyPrefix & "HinCdFr")
            lstNm.Add("商品From")
            lstVal.Add(PI_Joken.HinCdFr)

            lstKey.Add(KeyPrefix & "HinCdTo")
            lstNm.Add("商品To")
            lstVal.Add(PI_Joken.HinCdTo)

            lstKey.Add(KeyPrefix & "Hinmei_Like")
            lstNm.Add("品名")
            lstVal.Add(PI_Joken.Hinmei_Like)

            lstKey.Add(KeyPrefix & "HinNm2_Like")
            lstNm.Add("規格・型番")
            lstVal.Add(PI_Joken.HinNm2_Like)

            lstKey.Add(KeyPrefix & "HinSyuCd1")
            lstNm.Add("商品種別1")
            lstVal.Add(PI_Joken.HinSyuCd1)

            lstKey.Add(KeyPrefix & "HinSyuCd2")
            lstNm.Add("商品種別2")
            lstVal.Add(PI_Joken.HinSyuCd2)

            lstKey.Add(KeyPrefix & "HinSyuCd3")
            lstNm.Add("商品種別3")
            lstVal.Add(PI_Joken.HinSyuCd3)

            lstKey.Add(KeyPrefix & "SurFr")
            lstNm.Add("数量From")
            lstVal.Add(PI_Joken.SurFr)


            lstKey.Add(KeyPrefix & "SurTo")
            lstNm.Add("数量To")
            lstVal.Add(PI_Joken.SurTo)

            lstKey.Add(KeyPrefix & "YuukouCheck")
            lstNm.Add("遊休有効区分_有効")
            If PI_Joken.YuukouCheck Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "MukouCheck")
            lstNm.Add("遊休有効区分_無効")
            If PI_Joken.MukouCheck Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "HenkYmdFr")
            lstNm.Add("返却予定日From")
            lstVal.Add(PI_Joken.HenkYmdFr)

            lstKey.Add(KeyPrefix & "HenkYmdTo")
            lstNm.Add("返却予定日To")
            lstVal.Add(PI_Joken.HenkYmdTo)

            lstKey.Add(KeyPrefix & "HosyonisuFr")
            lstNm.Add("保証日数From")
            lstVal.Add(PI_Joken.HosyonisuFr)

            lstKey.Add(KeyPrefix & "HosyonisuTo")
            lstNm.Add("保証日数To")
            lstVal.Add(PI_Joken.HosyonisuTo)

            lstKey.Add(KeyPrefix & "TankaFr")
            lstNm.Add("単価From")
            lstVal.Add(PI_Joken.TankaFr)

            lstKey.Add(KeyPrefix & "TankaTo")
            lstNm.Add("単価To")
            lstVal.Add(PI_Joken.TankaTo)

            lstKey.Add(KeyPrefix & "KinFr")
            lstNm.Add("金額From")
            lstVal.Add(PI_Joken.KinFr)

            lstKey.Add(KeyPrefix & "KinTo")
            lstNm.Add("金額To")

            lstVal.Add(PI_Joken.KinTo)

            lstKey.Add(KeyPrefix & "SirskCd")
            lstNm.Add("仕入先")
            lstVal.Add(PI_Joken.SirskCd)

            lstKey.Add(KeyPrefix & "Sirsk_Ari_Chk")
            lstNm.Add("仕入先指定ありのみ")
            lstVal.Add(If(PI_Joken.Sirsk_Ari_Chk, "1", "0"))

            lstKey.Add(KeyPrefix & "Bikou_Like")
            lstNm.Add("備考")
            lstVal.Add(PI_Joken.Bikou_Like)

            lstKey.Add(KeyPrefix & "Mark")
            lstNm.Add("マーク")
            lstVal.Add(PI_Joken.Mark)

            lstKey.Add(KeyPrefix & "TokskKbn1")
            lstNm.Add("得意先区分１")
            lstVal.Add(PI_Joken.TokskKbn1)

            lstKey.Add(KeyPrefix & "TokskKbn2")
            lstNm.Add("得意先区分２")
            lstVal.Add(PI_Joken.TokskKbn2)

            lstKey.Add(KeyPrefix & "TokskKbn3")
            lstNm.Add("得意先区分３")
            lstVal.Add(PI_Joken.TokskKbn3)

            lstKey.Add(KeyPrefix & "TokskKbn4")
            lstNm.Add("得意先区分４")
            lstVal.Add(PI_Joken.TokskKbn4)

            lstKey.Add(KeyPrefix & "TokskKbn5")
            lstNm.Add("得意先区分５")
            lstVal.Add(PI_Joken.TokskKbn5)

            lstKey.Add(KeyPrefix & "TokskBnrCd")
            lstNm.Add("得意先分類")
            lstVal.Add(PI_Joken.TokskBnrCd)

            lstKey.Add(KeyPrefix & "TokskSime")
            lstNm.Add("得意先締日")
            lstVal.Add(PI_Joken.TokskSime)

            lstKey.Add(KeyPrefix & "TokJigyouCd")
            lstNm.Add("得意先事業所")
            lstVal.Add(PI_Joken.TokJigyouCd)

            lstKey.Add(KeyPrefix & "TokBukaCd")
            lstNm.Add("得意先部課")
            lstVal.Add(PI_Joken.TokBukaCd)

            lstKey.Add(KeyPrefix & "TokTanCd")
            lstNm.Add("得意先担当者")
            lstVal.Add(PI_Joken.TokTanCd)

            lstKey.Add(KeyPrefix & "HinKbn1")
            lstNm.Add("商品区分１")
            lstVal.Add(PI_Joken.HinKbn1)

            lstKey.Add(KeyPrefix & "HinKbn2")
            lstNm.Add("商品区分２")
            lstVal.Add(PI_Joken.HinKbn2)

            lstKey.Add(KeyPrefix & "HinKbn3")
            lstNm.Add("商品区分３")
            lstVal.Add(PI_Joken.HinKbn3)

            lstKey.Add(KeyPrefix & "HinKbn4")
            lstNm.Add("商品区分４")
            lstVal.Add(PI_Joken.HinKbn4)

            lstKey.Add(KeyPrefix & "HinKbn5")
            lstNm.Add("商品区分５")
            lstVal.Add(PI_Joken.HinKbn5)

            lstKey.Add(KeyPrefix & "HinBnrCd1")
            lstNm.Add("商品分類１")
            lstVal.Add(PI_Joken.HinBnrCd1)

            lstKey.Add(KeyPrefix & "HinBnrCd2")
            lstNm.Add("商品分類２")
            lstVal.Add(PI_Joken.HinBnrCd2)

            lstKey.Add(KeyPrefix & "HinBnrCd3")
            lstNm.Add("商品分類３")
            lstVal.Add(PI_Joken.HinBnrCd3)

            lstKey.Add(KeyPrefix & "KaiPage")
            lstNm.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage Then
                lstVal.Add("1")
            Else
                lstVal.Add("0")
            End If

            lstKey.Add(KeyPrefix & "DesignSheetNm")
            lstNm.Add("デザインシート名")
            lstVal.Add(PI_Joken.DesignSheetNm)

            lstKey.Add(KeyPrefix & "PageRowCount")
            lstNm.Add("１ﾍﾟｰｼﾞ行数")
            lstVal.Add(PI_Joken.PageRowCount.ToString)

            lstKey.Add(KeyPrefix & "DataStartLine")
            lstNm.Add("データ開始行")
            lstVal.Add(PI_Joken.DataStartLine.ToString)

            ' Each setting is written with its own statement in list order. CNTER is counted up on
            ' the server, and MNT_YMD takes the server time.
            For i As Integer = 0 To lstKey.Count - 1
                strSql.Length = 0
                strSql.AppendLine("UPDATE C15_UNYO SET ")
                strSql.AppendLine(" KEY_NM = '" & lstNm(i) & "', ")
                ' Only the value is escaped and N-quoted, because it may hold free text such as
                ' search words. Keys and display names are fixed texts from this method.
                strSql.AppendLine(" UNYO_VAL = N'" & SqlStr(lstVal(i)) & "', ")
                strSql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
                strSql.AppendLine(" INPMAN = '" & gstrInpMan & "', ")

                'サーバー側でcnterをカウントアップ
                strSql.AppendLine(" CNTER = CNTER+1 ")

                strSql.AppendLine("WHERE ")
                strSql.AppendLine(" UNYO_KEY = '" & lstKey(i) & "' AND ")
                strSql.AppendLine(" TAN_CD = '' AND ")
                strSql.AppendLine(" PG_ID = 'LU06' AND ")
                strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                rtn = gcnnMain.RunSql(strSql.ToString, ret)
                ' When the update succeeds but ret is not 1, the key is inserted instead, with
                ' both timestamps set from server time. A failure returns -255 at once, and the
                ' keys already written stay written.
                If rtn = Com01Def.Com01Err.Ok And ret <> 1 Then
                    strSql.Length = 0
                    strSql.AppendLine("INSERT INTO C15_UNYO ")
                    strSql.AppendLine("(")
                    strSql.AppendLine(" KAISYA_CD, PG_ID, ")
                    strSql.AppendLine(" UNYO_KEY, ")
                    strSql.AppendLine(" KEY_NM, ")
                    strSql.AppendLine(" UNYO_VAL, ")
                    strSql.AppendLine(" TRK_YMD, ")
                    strSql.AppendLine(" MNT_YMD, ")
                    strSql.AppendLine(" INPMAN ")
                    strSql.AppendLine(") VALUES ( ")
                    strSql.AppendLine("'" & gstrKaiCd & "', 'LU06', ")

                    strSql.AppendLine("'" & lstKey(i) & "', ")
                    strSql.AppendLine("'" & lstNm(i) & "', ")
                    strSql.AppendLine("N'" & SqlStr(lstVal(i)) & "', ")
                    strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    strSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    strSql.AppendLine("'" & gstrInpMan & "' ")

                    strSql.AppendLine(")")
                    rtn = gcnnMain.RunSql(strSql.ToString, 0)
                    If rtn <> 0 Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        Return lngResult
                    End If
                ElseIf rtn <> 0 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Return lngResult
                End If
            Next


            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Loads a saved condition by name into m_Joken. It resolves the name to a number, reads the
    ''' rows under that number's key prefix, resets m_Joken and then overwrites each field whose key
    ''' is found. Keys missing from storage keep their Initialize defaults. It returns 15, after
    ''' resetting m_Joken, when nothing is stored.
    ''' </summary>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, _
                                 ByRef PO_ErrMsg As String) As Integer
        Dim lngResult As Integer = -255
        Dim JokenNo As Integer
        Dim rtn As Integer
        Dim dsT As DataSet = Nothing
        Dim dt As DataTable
        Dim drJ As DataRow
        Dim KeyPrefix As String

        Try
            PO_ErrMsg = ""

            rtn = GetJokenNo(PI_JokenNm, JokenNo, PO_ErrMsg)
            If rtn < 0 Then Return lngResult

            ' 15 means the name has no number, which is reported as a deleted condition and
            ' returns -255.
            If rtn = 15 Then
                PO_ErrMsg = "指定した条件は削除されています"
                Return lngResult
            End If

            KeyPrefix = "Joken" & JokenNo & "_"

            dsT = New DataSet
            rtn = ReadUserJoken(KeyPrefix, dsT, PO_ErrMsg)
            If rtn < 0 Then Return lngResult

            If rtn = 15 Then
                m_Joken.Initialize()
                Return 15
            End If

            '条件セット
            dt = dsT.Tables(0)
            ' UNYO_KEY becomes the primary key so that Rows.Find can look up each setting by its
            ' full key.
            dt.PrimaryKey = {dt.Columns("UNYO_KEY")}
            With m_Joken
                .Initialize()

                drJ = dt.Rows.Find(KeyPrefix & "JokenNm")
                If Not drJ Is Nothing Then
                    .JokenNm = drJ("UNYO_VAL")
                End If
                ' Sort keys are read for indexes 1 to 3. A level with no stored row keeps the
                ' empty string from Initialize and stays unused.
                For i As Integer = 1 To .Key.Length - 1
                    drJ = dt.Rows.Find(KeyPrefix & "Key" & i)
                    If Not drJ Is Nothing Then
                        .Key(i) = drJ("UNYO_VAL")
                    End If
                Next

                For i As Integer = 0 To .GokeiOn.Length - 1
                    drJ = dt.Rows.Find(KeyPrefix & "GokeiOn" & i)
                    If Not drJ Is Nothing Then
                        If CStr(drJ("UNYO_VAL")) = "1" Then
                            .GokeiOn(i) = True
                        Else
                            .GokeiOn(i) = False
                        End If
                    End If
                Next

                drJ = dt.Rows.Find(KeyPrefix & "SyukeiGokei")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .SyukeiGokei = True
                    Else
                        .SyukeiGokei = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "LineCount")
                If Not drJ Is Nothing Then
                    ' Numeric fields are assigned through implicit conversion, so stored text that
                    ' is not a number throws here, and Catch turns that into -255.
                    .LineCount = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "ZeiKomi")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .ZeiKomi = True
                    Else
                        .ZeiKomi = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HenZanNomi")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .HenZanNomi = True
                    Else
                        .HenZanNomi = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Rental")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .Rental = True
                    Else
                        .Rental = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Hanbai")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .Hanbai = True
                    Else
                        .Hanbai = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "NouhinState")
                If Not drJ Is Nothing Then
                    ' The enum is assigned from its stored integer text through implicit
                    ' conversion.
                    .NouhinState = drJ("UNYO_VAL")
                End If
                drJ = dt.Rows.Find(KeyPrefix & "Hyoji_1")
                If Not drJ Is Nothing Then
                    ' Split keeps empty parts. The trailing comma left by SaveUserJoken gives one
                    ' empty last element, which is skipped, while an empty element earlier in the
                    ' list becomes a spacer cell through MakeCellDef(""). AddHyoji gives the
                    ' columns fresh indexes in the stored order.
                    Dim strA() As String = CStr(drJ("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To strA.Length - 1
                        If i = strA.Length - 1 And strA(i) = "" Then
                            Exit For
                        End If
                        .AddHyoji(1, MakeCellDef(strA(i)))
                    Next
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Hyoji_2")
                If Not drJ Is Nothing Then
                    Dim strA() As String = CStr(drJ("UNYO_VAL")).Split(New String() {","}, StringSplitOptions.None)
                    For i As Integer = 0 To strA.Length - 1
                        If i = strA.Length - 1 And strA(i) = "" Then
                            Exit For
                        End If
                        .AddHyoji(2, MakeCellDef(strA(i)))
                    Next
                End If

                drJ = dt.Rows.Find(KeyPrefix & "JyuNoFr")
                If Not drJ Is Nothing Then
                    .JyuNoFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "JyuNoTo")
                If Not drJ Is Nothing Then
                    .JyuNoTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "MitNoFr")
                If Not drJ Is Nothing Then
                    .MitNoFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "MitNoTo")
                If Not drJ Is Nothing Then
                    .MitNoTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "JigyouCd")
                If Not drJ Is Nothing Then
                    .JigyouCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "BukaCd")
                If Not drJ Is Nothing Then
                    .BukaCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TanCd")
                If Not drJ Is Nothing Then
                    .TanCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskCdFr")
                If Not drJ Is Nothing Then
                    .TokskCdFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskCdTo")
                If Not drJ Is Nothing Then
                    .TokskCdTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "GenbaNm_Like")
                If Not drJ Is Nothing Then
                    .GenbaNm_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HaitKbn")
                If Not drJ Is Nothing Then
                    .HaitKbn = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Gotantou_Like")
                If Not drJ Is Nothing Then
                    .Gotantou_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskTno_Like")
                If Not drJ Is Nothing Then
                    .TokskTno_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Kenmei_Like")
                If Not drJ Is Nothing Then
                    .Kenmei_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Tekiyou_Like")
                If Not drJ Is Nothing Then
                    .Tekiyou_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Memo_Like")
                If Not drJ Is Nothing Then
                    .Memo_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Torihiki")
                If Not drJ Is Nothing Then
                    .Torihiki = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "InpmanCd")
                If Not drJ Is Nothing Then
                    .InpmanCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "ChgYmdFr")
                If Not drJ Is Nothing Then
                    .ChgYmdFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "ChgYmdTo")
                If Not drJ Is Nothing Then
                    .ChgYmdTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "UnsotanCd")
                If Not drJ Is Nothing Then
                    .UnsotanCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "NyukojiChk ")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .NyukojiChk = True
                    Else
                        .NyukojiChk = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "SyukkojiChk ")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .SyukkojiChk = True
                    Else
                        .SyukkojiChk = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "MukouCk ")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .MukouCk = True
                    Else
                        .MukouCk = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "DenkuCd")
                If Not drJ Is Nothing Then
                    .DenkuCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "SoukoCd")
                If Not drJ Is Nothing Then
                    .SoukoCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinCdFr")
                If Not drJ Is Nothing Then
                    .HinCdFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinCdTo")
                If Not drJ Is Nothing Then
                    .HinCdTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Hinmei_Like")
                If Not drJ Is Nothing Then
                    .Hinmei_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinNm2_Like")
                If Not drJ Is Nothing Then
                    .HinNm2_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinSyuCd1")
                If Not drJ Is Nothing Then
                    .HinSyuCd1 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinSyuCd2")
                If Not drJ Is Nothing Then
                    .HinSyuCd2 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinSyuCd3")
                If Not drJ Is Nothing Then
                    .HinSyuCd3 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "SurFr")
                If Not drJ Is Nothing Then
                    .SurFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "SurTo")
                If Not drJ Is Nothing Then
                    .SurTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "YuukouCheck ")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .YuukouCheck = True
                    Else
                        .YuukouCheck = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "MukouCheck ")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .MukouCheck = True
                    Else
                        .MukouCheck = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HenkYmdFr")
                If Not drJ Is Nothing Then
                    .HenkYmdFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HenkYmdTo")
                If Not drJ Is Nothing Then
                    .HenkYmdTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HosyonisuFr")
                If Not drJ Is Nothing Then
                    .HosyonisuFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HosyonisuTo")
                If Not drJ Is Nothing Then
                    .HosyonisuTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TankaFr")
                If Not drJ Is Nothing Then
                    .TankaFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TankaTo")
                If Not drJ Is Nothing Then
                    .TankaTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "KinFr")
                If Not drJ Is Nothing Then
                    .KinFr = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "KinTo")
                If Not drJ Is Nothing Then
                    .KinTo = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "SirskCd")
                If Not drJ Is Nothing Then
                    .SirskCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Sirsk_Ari_Chk")
                If Not drJ Is Nothing Then
                    .Sirsk_Ari_Chk = CStr(drJ("UNYO_VAL")) = "1"
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Bikou_Like")
                If Not drJ Is Nothing Then
                    .Bikou_Like = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "Mark")
                If Not drJ Is Nothing Then
                    .Mark = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskKbn1")
                If Not drJ Is Nothing Then
                    .TokskKbn1 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskKbn2")
                If Not drJ Is Nothing Then
                    .TokskKbn2 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskKbn3")
                If Not drJ Is Nothing Then
                    .TokskKbn3 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskKbn4")
                If Not drJ Is Nothing Then
                    .TokskKbn4 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskKbn5")
                If Not drJ Is Nothing Then
                    .TokskKbn5 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskBnrCd")
                If Not drJ Is Nothing Then
                    .TokskBnrCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokskSime")
                If Not drJ Is Nothing Then
                    .TokskSime = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokJigyouCd")
                If Not drJ Is Nothing Then
                    .TokJigyouCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokBukaCd")
                If Not drJ Is Nothing Then
                    .TokBukaCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "TokTanCd")
                If Not drJ Is Nothing Then
                    .TokTanCd = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinKbn1")
                If Not drJ Is Nothing Then
                    .HinKbn1 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinKbn2")
                If Not drJ Is Nothing Then
                    .HinKbn2 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinKbn3")
                If Not drJ Is Nothing Then
                    .HinKbn3 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinKbn4")
                If Not drJ Is Nothing Then
                    .HinKbn4 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinKbn5")
                If Not drJ Is Nothing Then
                    .HinKbn5 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinBnrCd1")
                If Not drJ Is Nothing Then
                    .HinBnrCd1 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinBnrCd2")
                If Not drJ Is Nothing Then
                    .HinBnrCd2 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "HinBnrCd3")
                If Not drJ Is Nothing Then
                    .HinBnrCd3 = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "KaiPage")
                If Not drJ Is Nothing Then
                    If CStr(drJ("UNYO_VAL")) = "1" Then
                        .KaiPage = True
                    Else
                        .KaiPage = False
                    End If
                End If

                drJ = dt.Rows.Find(KeyPrefix & "DesignSheetNm")
                If Not drJ Is Nothing Then
                    .DesignSheetNm = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "PageRowCount")
                If Not drJ Is Nothing Then
                    .PageRowCount = drJ("UNYO_VAL")
                End If

                drJ = dt.Rows.Find(KeyPrefix & "DataStartLine")
                If Not drJ Is Nothing Then
                    .DataStartLine = drJ("UNYO_VAL")
                End If

            End With

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            ' Disposal failures are swallowed so they cannot replace the result or message already
            ' set.
            Try
                If Not dsT Is Nothing Then
                    dsT.Dispose()
                End If
            Catch ex As Exception

            End Try

        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Builds the display cell for a column ID. The ID doubles as the heading unless a case
    ''' overrides it, and the case sets the select expression, result column, alignment type and
    ''' width. An empty fieldSQL means GetData's fixed select list supplies the column. An unknown
    ''' ID shows a message and still returns a cell with that ID and heading but no field.
    ''' </summary>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        MakeCellDef = New CellDef
        MakeCellDef.Initialize()

        MakeCellDef.ID = PI_KoumokuID
        MakeCellDef.JpnNm = PI_KoumokuID

        Select Case PI_KoumokuID
            Case "受注No"
                MakeCellDef.fieldSQL = "H.JYU_NO"
                MakeCellDef.fieldNm = "JYU_NO"
                MakeCellDef.cellType = enmCellType.RightTxt
                MakeCellDef.cellWidth = 70
            Case "見積No"
                MakeCellDef.fieldSQL = "H.MIT_NO"
                MakeCellDef.fieldNm = "MIT_NO"
                MakeCellDef.cellType = enmCellType.RightTxt
                MakeCellDef.cellWidth = 70
            Case "伝票日付"
                MakeCellDef.fieldSQL = "H.DEN_YMD"
                MakeCellDef.fieldNm = "DEN_YMD"
                MakeCellDef.cellWidth = 84
                MakeCellDef.format = enmOutFormat.day
            Case "締切形式"
                ' The closing type is shown as text: the genmSimeType.Tudo value reads 都度, and
                ' every other value reads 月締.
                MakeCellDef.fieldSQL = "(CASE H.SIME_TYPE "
                MakeCellDef.fieldSQL &= " WHEN " & genmSimeType.Tudo & " THEN '都度' "
                MakeCellDef.fieldSQL &= " ELSE '月締' END) AS SIME_TYPE_NM"
                MakeCellDef.fieldNm = "SIME_TYPE_NM"
                MakeCellDef.cellWidth = 100
            Case "税処理区分"
                ' The tax handling is shown as text. The two enmZeiProc values have their own
                ' labels, and any other value reads 税計算なし.
                MakeCellDef.fieldSQL = "(CASE H.TAX_PROC_FL "
                MakeCellDef.fieldSQL &= " WHEN " & enmZeiProc.BillToto & " THEN '請求時外税' "
                MakeCellDef.fieldSQL &= " WHEN " & enmZeiProc.DenbanToto & " THEN '伝票毎外税' "
                MakeCellDef.fieldSQL &= " ELSE '税計算なし' END) AS TAX_PROC_FL_NM"
                MakeCellDef.fieldNm = "TAX_PROC_FL_NM"
                MakeCellDef.cellWidth = 100
            Case "得意先ｺｰﾄﾞ"
                MakeCellDef.fieldSQL = "H.TOKSK_CD"
                MakeCellDef.fieldNm = "TOKSK_CD"
                MakeCellDef.cellWidth = 110
            Case "得意先略名"
                MakeCellDef.fieldSQL = "TK.TOKSK_RM"
                MakeCellDef.fieldNm = "TOKSK_RM"
                MakeCellDef.cellWidth = 140
            Case "得意先名１"
                MakeCellDef.fieldSQL = "H.TOKSK_NM1"
                MakeCellDef.fieldNm = "TOKSK_NM1"
                MakeCellDef.cellWidth = 180
            Case "得意先名２"
                MakeCellDef.fieldSQL = "H.TOKSK_NM2"
                MakeCellDef.fieldNm = "TOKSK_NM2"
                MakeCellDef.cellWidth = 180
            Case "現場ｺｰﾄﾞ"
                MakeCellDef.fieldSQL = "H.GENBA_CD"
                MakeCellDef.fieldNm = "GENBA_CD"
                MakeCellDef.cellWidth = 110
            Case "現場略名"
                ' Names from left-joined masters are wrapped in IsNull, so a missing master row
                ' shows empty text instead of NULL.
                MakeCellDef.fieldSQL = "IsNull(GE.GENBA_RM, '') AS GENBA_RM"
                MakeCellDef.fieldNm = "GENBA_RM"
                MakeCellDef.cellWidth = 180
            Case "現場名１"
                MakeCellDef.fieldSQL = "H.GENBA_NM1"
                MakeCellDef.fieldNm = "GENBA_NM1"
                MakeCellDef.cellWidth = 180
            Case "現場名２"
                MakeCellDef.fieldSQL = "H.GENBA_NM2"
                MakeCellDef.fieldNm = "GENBA_NM2"
                MakeCellDef.cellWidth = 180
            Case "現場〒"
                MakeCellDef.fieldSQL = "H.POST_NO"
                MakeCellDef.fieldNm = "POST_NO"
                MakeCellDef.cellWidth = 90
            Case "現場住所１"
                MakeCellDef.fieldSQL = "H.ADR1"
                MakeCellDef.fieldNm = "ADR1"
                MakeCellDef.cellWidth = 180
            Case "現場住所２"
                MakeCellDef.fieldSQL = "H.ADR2"
                MakeCellDef.fieldNm = "ADR2"
                MakeCellDef.cellWidth = 100
            Case "現場TEL"
                MakeCellDef.fieldSQL = "H.TELNO"

                MakeCellDef.fieldNm = "TELNO"
                MakeCellDef.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                MakeCellDef.fieldSQL = "H.TAN_CD"
                MakeCellDef.fieldNm = "TAN_CD"
                MakeCellDef.cellWidth = 90
            Case "担当者名"
                MakeCellDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                MakeCellDef.fieldNm = "TAN_RM"
                MakeCellDef.cellWidth = 90
            Case "運送担当ｺｰﾄﾞ"
                MakeCellDef.fieldSQL = "H.UNSO_TAN_CD"
                MakeCellDef.fieldNm = "UNSO_TAN_CD"
                MakeCellDef.cellWidth = 90
            Case "運送担当名"
                MakeCellDef.fieldSQL = "ISNULL(USTN.TAN_RM, ' ') AS UNSO_TAN_RM"
                MakeCellDef.fieldNm = "UNSO_TAN_RM"
                MakeCellDef.cellWidth = 90
            Case "事業所略名"
                MakeCellDef.fieldSQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                MakeCellDef.fieldNm = "JIGYOU_RM"
                MakeCellDef.cellWidth = 160
            Case "開始日"
                MakeCellDef.fieldSQL = "H.START_YMD"
                MakeCellDef.fieldNm = "START_YMD"
                MakeCellDef.format = enmOutFormat.day
                MakeCellDef.cellWidth = 84
            Case "配達日"
                MakeCellDef.fieldSQL = "H.HAIT_YMD"

                MakeCellDef.fieldNm = "HAIT_YMD"
                MakeCellDef.cellWidth = 84
                MakeCellDef.format = enmOutFormat.day
            Case "配達時刻"
                MakeCellDef.fieldSQL = "H.HAIT_TIME"
                MakeCellDef.fieldNm = "HAIT_TIME"
                MakeCellDef.cellWidth = 90

            Case "初回請求締日"
                MakeCellDef.fieldSQL = "H.SIME_YMD_FIRST"
                MakeCellDef.fieldNm = "SIME_YMD_FIRST"
                MakeCellDef.cellWidth = 110
                MakeCellDef.format = enmOutFormat.day
            Case "先方担当者"
                MakeCellDef.fieldSQL = "H.GOTANTOU"
                MakeCellDef.fieldNm = "GOTANTOU"
                MakeCellDef.cellWidth = 150
            Case "先方注文No"
                MakeCellDef.fieldSQL = "H.TOKSK_TNO"
                MakeCellDef.fieldNm = "TOKSK_TNO"
                MakeCellDef.cellWidth = 150
            Case "摘要名"
                MakeCellDef.fieldSQL = "H.TEKI_NM"
                MakeCellDef.fieldNm = "TEKI_NM"
                MakeCellDef.cellWidth = 150
            Case "件名"
                MakeCellDef.fieldSQL = "H.KENMEI"
                MakeCellDef.fieldNm = "KENMEI"
                MakeCellDef.cellWidth = 150
            Case "メモ"
                MakeCellDef.fieldSQL = "H.MEMO"
                MakeCellDef.fieldNm = "MEMO"
                MakeCellDef.cellWidth = 150
            Case "ファイル"
                MakeCellDef.fieldSQL = "H.FILE_PATH"
                MakeCellDef.fieldNm = "FILE_PATH"
                MakeCellDef.cellWidth = 150
            Case "行No"
                MakeCellDef.fieldSQL = "B.LINE_NO"
                MakeCellDef.fieldNm = "LINE_NO"
                MakeCellDef.cellType = enmCellType.RightTxt
                MakeCellDef.cellWidth = 54
            Case "出荷"
                MakeCellDef.fieldSQL = "(CASE B.SYUKKA_FL "
                MakeCellDef.fieldSQL &= "WHEN " & genmSyukkaFl.Mi & " THEN '未出荷' "
                MakeCellDef.fieldSQL &= "WHEN " & genmSyukkaFl.Itibu & " THEN '一部' "
                MakeCellDef.fieldSQL &= "ELSE '全出荷' END) AS  SYUKKA_FL"
                MakeCellDef.fieldNm = "SYUKKA_FL"
                MakeCellDef.cellWidth = 54
            Case "伝区"
                MakeCellDef.fieldSQL = "DN.DENKU_RM"
                MakeCellDef.cellWidth = 54
                MakeCellDef.fieldNm = "DENKU_RM"
                MakeCellDef.cellWidth = 54
            Case "商品ｺｰﾄﾞ"
                MakeCellDef.fieldSQL = "B.HIN_CD"
                MakeCellDef.fieldNm = "HIN_CD"
                MakeCellDef.cellWidth = 90
            Case "品名"
                MakeCellDef.fieldSQL = "B.HIN_NM1"
                MakeCellDef.fieldNm = "HIN_NM1"

                MakeCellDef.cellWidth = 200
            Case "型番・規格"
                ' The heading comes from gstrKIKAKU_TITLE rather than the ID, so the shown title
                ' follows that variable.
                MakeCellDef.JpnNm = gstrKIKAKU_TITLE
                MakeCellDef.fieldSQL = "B.KIKAKU"
                MakeCellDef.fieldNm = "KIKAKU"
                MakeCellDef.cellWidth = 100
            Case "倉庫"
                MakeCellDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                MakeCellDef.fieldNm = "SOUKO_RM"
                MakeCellDef.cellWidth = 80

            Case "数量"
                ' Quantity, cost, amount, base-charge, profit and remainder columns are built by
                ' GetData itself, because their values depend on the tax setting and on the
                ' optional joins, so they take no expression here.
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "SUR"
                MakeCellDef.cellType = enmCellType.Sur
                MakeCellDef.cellWidth = 60
            Case "単位"
                MakeCellDef.fieldSQL = "B.TANI_NM"
                MakeCellDef.fieldNm = "TANI_NM"
                MakeCellDef.cellWidth = 60
            ' Both IDs give the same cell with the heading 配区, so either spelling loads from a
            ' saved condition.
            Case "配達区分", "配区"
                MakeCellDef.JpnNm = "配区"
                MakeCellDef.fieldSQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                MakeCellDef.fieldNm = "HAIT_KBN_NM"
                MakeCellDef.cellWidth = 54
            Case "返却予定日"
                MakeCellDef.fieldSQL = "B.HENK_YMD"
                MakeCellDef.fieldNm = "HENK_YMD"
                MakeCellDef.cellWidth = 100
                MakeCellDef.format = enmOutFormat.day
            Case "月数"
                MakeCellDef.fieldSQL = "B.TUKISU"
                MakeCellDef.fieldNm = "TUKISU"
                MakeCellDef.cellWidth = 54
                MakeCellDef.cellType = enmCellType.RightTxt
            Case "日数"
                MakeCellDef.fieldSQL = "B.NISSU"
                MakeCellDef.fieldNm = "NISSU"
                MakeCellDef.cellWidth = 54
                MakeCellDef.cellType = enmCellType.RightTxt
            Case "種別"
                MakeCellDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"

                MakeCellDef.fieldNm = "HIN_SYU_RM"
                MakeCellDef.cellWidth = 75
            Case "原単価"
                MakeCellDef.fieldSQL = "B.GENTANKA"
                MakeCellDef.fieldNm = "GENTANKA"
                MakeCellDef.cellType = enmCellType.Tnk
                MakeCellDef.cellWidth = 85
            Case "単価"
                MakeCellDef.fieldSQL = "B.TANKA"
                MakeCellDef.fieldNm = "TANKA"
                MakeCellDef.cellType = enmCellType.Tnk
                MakeCellDef.cellWidth = 85
            Case "原価"

                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "GENKA"
                MakeCellDef.cellType = enmCellType.Kin
                MakeCellDef.cellWidth = 85
            Case "金額"
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "KIN"
                MakeCellDef.cellType = enmCellType.Kin
                MakeCellDef.cellWidth = 85
            Case "基本料単価"
                MakeCellDef.fieldSQL = "B.KIHON_TANKA"
                MakeCellDef.fieldNm = "KIHON_TANKA"
                MakeCellDef.cellType = enmCellType.Tnk
                MakeCellDef.cellWidth = 110
            Case "基本料"
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "KIHON_KIN"
                MakeCellDef.cellType = enmCellType.Kin
                MakeCellDef.cellWidth = 85
            Case "基本料原単"
                MakeCellDef.fieldSQL = "B.KIHON_GENTANKA"
                MakeCellDef.fieldNm = "KIHON_GENTANKA"
                MakeCellDef.cellType = enmCellType.Tnk

                MakeCellDef.cellWidth = 110
            Case "基本料原価"
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "KIHON_GENKA"
                MakeCellDef.cellType = enmCellType.Kin

                MakeCellDef.cellWidth = 110
            Case "税区分"
                MakeCellDef.fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                MakeCellDef.fieldNm = "KAZEI_RM"
                MakeCellDef.cellWidth = 65
            Case "仕入先"
                MakeCellDef.fieldSQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                MakeCellDef.fieldNm = "SIRSK_RM"
                MakeCellDef.cellWidth = 150

            Case "備考"
                MakeCellDef.fieldSQL = "B.BIKOU"
                MakeCellDef.fieldNm = "BIKOU"
                MakeCellDef.cellWidth = 150
            Case "ﾏｰｸ"

                ' CHECK_MK 1 shows ○, and every other value shows empty text.
                MakeCellDef.fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK"
                MakeCellDef.fieldNm = "CHECK_MK"
                MakeCellDef.cellWidth = 60

            Case "粗利"

                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "ARARI"
                MakeCellDef.cellType = enmCellType.Kin
                MakeCellDef.cellWidth = 100
            Case "受注残"
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "ZAN_SUR"
                MakeCellDef.cellType = enmCellType.Sur
                MakeCellDef.cellWidth = 70

            Case "返却済数"
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "HEN_SUMI_SUR"
                MakeCellDef.cellType = enmCellType.Sur
                MakeCellDef.cellWidth = 90

            Case "返却残数"
                MakeCellDef.fieldSQL = ""
                MakeCellDef.fieldNm = "HEN_ZAN_SUR"
                MakeCellDef.cellType = enmCellType.Sur
                MakeCellDef.cellWidth = 90
            Case "付属品"
                MakeCellDef.fieldSQL = "(CASE B.SET_OYAKO_FL WHEN " & enmSetOyakoFlag.Oyako & " THEN '■' ELSE '' END) AS SET_OYAKO_FL"
                MakeCellDef.fieldNm = "SET_OYAKO_FL"
                MakeCellDef.cellWidth = 70
                MakeCellDef.cellType = enmCellType.CenterTxt
            Case "更新日"
                ' The change date is converted with style 111, which gives yyyy/mm/dd text with no
                ' time.
                MakeCellDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                MakeCellDef.fieldNm = "CHG_YMD"
                MakeCellDef.cellWidth = 84
            Case "請求先ｺｰﾄﾞ"
                MakeCellDef.fieldSQL = "ISNULL(TK.SEQSK_CD, ' ') AS SEQSK_CD" '20221011
                MakeCellDef.fieldNm = "SEQSK_CD"
                MakeCellDef.cellWidth = 110
            Case "請求先略名"
                MakeCellDef.fieldSQL = "ISNULL(SEQ.TOKSK_RM, ' ') AS SEQSK_RM" '20221011
                MakeCellDef.fieldNm = "SEQSK_RM"
                MakeCellDef.cellWidth = 180
            Case "請求先名１"
                MakeCellDef.fieldSQL = "ISNULL(SEQ.TOKSK_NM1, ' ') AS SEQSK_NM1" '20221011
                MakeCellDef.fieldNm = "SEQSK_NM1"
                MakeCellDef.cellWidth = 180
            Case "請求先名２"
                MakeCellDef.fieldSQL = "ISNULL(SEQ.TOKSK_NM2, ' ') AS SEQSK_NM2" '20221011
                MakeCellDef.fieldNm = "SEQSK_NM2"
                MakeCellDef.cellWidth = 180
            Case "保証日数"
                MakeCellDef.fieldSQL = "B.HOSYO_NISSU"               '20221011
                MakeCellDef.fieldNm = "HOSYO_NISSU"
                MakeCellDef.cellWidth = 110
                MakeCellDef.cellType = enmCellType.RightTxt
            Case "保証請求区"
                MakeCellDef.fieldSQL = " (CASE TK.HOSYO_SEIQ_FL "
                MakeCellDef.fieldSQL &= "WHEN " & enmHosyoSeiq.Syukko & " THEN '出庫時'"
                MakeCellDef.fieldSQL &= "WHEN " & enmHosyoSeiq.Nyuko & " THEN '入庫時'"
                MakeCellDef.fieldSQL &= "ELSE '無効'END) AS HOSYO_SEIQ_NM" '20221011
                MakeCellDef.fieldNm = "HOSYO_SEIQ_NM"
                MakeCellDef.cellWidth = 120
            Case "遊休有効区分"
                MakeCellDef.fieldSQL = " (CASE B.IDLE_VALID_FL "
                MakeCellDef.fieldSQL &= "WHEN " & genmIdleValidKbn.Valid & " THEN '有効'"
                MakeCellDef.fieldSQL &= "ELSE '無効'END) AS IDLE_VALID_NM" '20221011
                MakeCellDef.fieldNm = "IDLE_VALID_NM"
                MakeCellDef.cellWidth = 130
            Case "商品分類１名"
                MakeCellDef.JpnNm = gstrHIN_BNR1
                MakeCellDef.fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1" '20221011
                MakeCellDef.fieldNm = "HIN_BNR_NM1"
                MakeCellDef.cellWidth = 90
            Case "商品分類２名"
                MakeCellDef.JpnNm = gstrHIN_BNR2
                MakeCellDef.fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2" '20221011
                MakeCellDef.fieldNm = "HIN_BNR_NM2"
                MakeCellDef.cellWidth = 90
            Case "商品分類３名"
                MakeCellDef.JpnNm = gstrHIN_BNR3
                MakeCellDef.fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3" '20221011
                MakeCellDef.fieldNm = "HIN_BNR_NM3"
                MakeCellDef.cellWidth = 90
            ' An empty ID gives a spacer cell with a full-width space as heading. Because that
            ' heading is not empty, GetData's trailing-blank trim keeps it.
            Case ""
                MakeCellDef.JpnNm = "　"
            Case Else
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select
    End Function

    ''' <summary>
    ''' Resets m_Joken and fills it with one of the built-in report presets, chosen by name: sort
    ''' keys, layout lines, cells, design sheet and page settings. Every preset sets both Rental and
    ''' Hanbai, so goods type is not filtered, and sets the office to the login office when
    ''' gunyKNSK_INIT_JIGYOU asks for it. An unknown name returns -255 with a message.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            m_Joken.Initialize()

            With m_Joken
                Select Case PI_JokenNm
                    Case "得意先別受注明細表"
                        .JokenNm = "得意先別受注明細表"
                        .DesignSheetNm = "現場別受注明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "得意先"
                        .Key(2) = "現場"
                        .Key(3) = "受注No"

                        .LineCount = 1

                        .Rental = True
                        .Hanbai = True

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("伝票日付"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))

                    Case "商品別受注明細表"
                        .JokenNm = "商品別受注明細表"
                        .DesignSheetNm = "商品別受注明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "商品"
                        .Key(2) = "受注No"
                        .Key(3) = ""

                        .LineCount = 1

                        .Rental = True
                        .Hanbai = True

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))

                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("伝票日付"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("担当者名"))

                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))

                    Case "担当者別受注明細表"
                        .JokenNm = "担当者別受注明細表"
                        .DesignSheetNm = "担当者別受注明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "担当者"
                        .Key(2) = "得意先"
                        .Key(3) = ""

                        .LineCount = 1

                        .Rental = True
                        .Hanbai = True

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("担当者名"))

                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("伝票日付"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))

                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    Case "得意先別受注明細表(２行形式)"
                        .JokenNm = "得意先別受注明細表(２行形式)"
                        .DesignSheetNm = "現場別受注明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "得意先"
                        .Key(2) = "現場"
                        .Key(3) = "受注No"

                        .LineCount = 2

                        .Rental = True
                        .Hanbai = True

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(2, MakeCellDef("伝票日付"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("開始日"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("配達日"))
                        .AddHyoji(2, MakeCellDef("配達区分"))
                        .AddHyoji(1, MakeCellDef("倉庫"))
                        .AddHyoji(2, MakeCellDef("種別"))

                        ' The empty ID leaves the top cell above the quantity blank while keeping
                        ' the two lines aligned.
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料原価"))
                        .AddHyoji(2, MakeCellDef("基本料"))
                        .AddHyoji(1, MakeCellDef("仕入先"))
                        .AddHyoji(2, MakeCellDef("備考"))

                    Case "受注残明細表"
                        .JokenNm = "受注残明細表"
                        .DesignSheetNm = "受注残明細表"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "受注No"
                        .Key(2) = ""
                        .Key(3) = ""

                        .LineCount = 1

                        .Rental = True
                        .Hanbai = True

                        ' The Zan state together with the 受注残 column makes GetData rebuild the
                        ' work table for this preset.
                        .NouhinState = enmJokenNouhin.Zan


                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If

                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("得意先ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("配達日"))
                        .AddHyoji(1, MakeCellDef("配達区分"))
                        .AddHyoji(1, MakeCellDef("担当者名"))

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("受注残"))
                        .AddHyoji(1, MakeCellDef("開始日"))
                    ' The summary preset adds no display cells. SyukeiGokei marks summary output,
                    ' and the page holds 56 rows instead of 60.
                    Case "受注合計表"
                        .Initialize()

                        .JokenNm = "受注合計表"
                        .DesignSheetNm = "受注合計表"
                        .PageRowCount = 56
                        .DataStartLine = 8


                        .Key(1) = "得意先"
                        .Key(2) = ""
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .SyukeiGokei = True
                        .Rental = True
                        .Hanbai = True
                    Case Else
                        PO_ErrMsg = "指定されたデフォルト条件はありません"
                        Exit Try
                End Select
            End With

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return lngResult
    End Function

    ''' <summary>
    ''' Fills the three sort combos with the same key texts that SetSortDef and MakeGokeiSQL
    ''' recognise, so a new key needs an entry here and a case in both. Combos 2 and 3 start with an
    ''' empty entry so their level can stay unused, while combo 1 has none, so the first level is
    ''' always set. Index 0 selects 伝票日付 in the first combo and the empty entry in the others.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, _
                            ByRef PO_Combo2 As Ctl_GcColorCombo, _
                            ByRef PO_Combo3 As Ctl_GcColorCombo)

        Dim erm As String = ""
        Dim cmb As Ctl_GcColorCombo

        Try
            For i As Integer = 1 To 3
                Select Case i
                    Case 1
                        cmb = PO_Combo1
                    Case 2
                        cmb = PO_Combo2
                    Case Else
                        cmb = PO_Combo3
                End Select

                With cmb
                    .Items.Clear()
                    If i <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("伝票日付", "伝票日付")
                    .AddList("得意先", "得意先")
                    .AddList("現場", "現場")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("受注No", "受注No")
                    .AddList("見積No", "見積No")

                    .AddList("配達日", "配達日")
                    .AddList("開始日", "開始日")
                    .AddList("種別", "種別")
                    .AddList("配達区分", "配達区分")
                    .AddList("商品カナ名", "商品カナ名")
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList("商品分類全て", "商品分類全て")
                    .AddList("担当者", "担当者")
                    .AddList("事業所", "事業所")
                    .AddList("仕入先", "仕入先")
                End With
            Next
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            erm = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        Finally
            If erm <> "" Then
                MessageBox.Show(erm, "受注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports order lines with the user-chosen columns gusrFK12_ColSelect and the sort settings
    ''' gintFK12_SortCol and gstrFK12_SortType, under the same filters as the listing. It builds its
    ''' own join list instead of MakeJoinTblSQL and adds the department and customer-class tables.
    ''' It refills the work table only when the chosen columns mention ZAN_SUR.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim selectList As New System.Text.StringBuilder
        Dim sqlList As String
        Dim intRet As Integer
        Dim lngResult As Integer = -255

        Try
            PO_ErrMsg = ""

            'セレクト項目作成
            sqlList = ""
            ' The chosen column expressions are joined with commas, for example H.JYU_NO,
            ' B.HIN_CD.
            For i As Integer = 0 To UBound(gusrFK12_ColSelect)
                If sqlList <> "" Then
                    sqlList = sqlList & ", "
                End If
                sqlList = sqlList & gusrFK12_ColSelect(i).SqlColNm
            Next

            '残数量取得
            If sqlList.IndexOf("ZAN_SUR") >= 0 Then
                intRet = MakeWkTbl_Syukka(PO_ErrMsg)
                If intRet < 0 Then Exit Try
            End If

            'セレクト
            selectList.AppendLine("SELECT DISTINCT ")
            ' DISTINCT drops identical rows. JDATA_NO and LINE_NO are in every row, so two
            ' different lines never merge.
            selectList.AppendLine(" B.JDATA_NO, B.LINE_NO, ")
            selectList.AppendLine(sqlList)

            'FROM
            selectList.AppendLine("FROM ")
            selectList.AppendLine("D06_JYU_HD AS H ")

            selectList.Append(MakeJoinTblSQL_Bd())

            selectList.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                                                    " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M33_GENBA AS GE ON " & _
                                                    " GE.TOKSK_CD = H.TOKSK_CD AND " & _
                                                    "GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")

            selectList.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON " & _
                                                    " HaitKB.HAIHEN_FL =  " & genmKB_HAIHEN.Haisya & " AND " & _
                                                    " HaitKB.HAIHEN_CD = B.HAIT_KBN AND HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                        " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Here ZEIDEN_FL = 0 is added only for the Zan state.
            If (m_Joken.NouhinState = enmJokenNouhin.Zan) Then
                selectList.AppendLine(" AND DN.ZEIDEN_FL = 0 ")
            End If

            If sqlList.IndexOf("ZAN_SUR") >= 0 Then
                selectList.AppendLine("LEFT JOIN WLU06_JYUTYU_SYUKKA AS SYUKKA ON " & _
                                        " SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ AND " & _
                                        " SYUKKA.TANID = '" & gstrTanmatu & "' AND SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            selectList.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M29_TANTO AS USTN ON USTN.TAN_CD = H.UNSO_TAN_CD AND USTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M28_BUKA AS BK ON BK.BUKA_CD = H.BUKA_CD AND BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                                                    " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                                                    " SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " & _
                                                    " SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            selectList.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " & _
                                                    " HNB1.HIN_BNR_KBN = '1' AND " & _
                                                    " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " & _
                                                    " HNB2.HIN_BNR_KBN = '2' AND " & _
                                                    " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                                    " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " & _
                                                    " HNB3.HIN_BNR_KBN = '3' AND " & _
                                                    " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                                    " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " & _
                                                    " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

            selectList.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB ON " & _
                                    " TKB.TOKSK_BNR_CD = TK.TOKSK_BNR_CD AND TKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            selectList.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON " & _
                                    " TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' D08 is joined only for the return filter, because MakeJokenSQL refers to D08 only in
            ' that case.
            If m_Joken.HenZanNomi Then
                selectList.AppendLine("LEFT JOIN (SELECT KAISYA_CD, JDATA_NO, JMEI_SEQ, SUM(HEN_SUMI_SUR) AS HEN_SUMI_SUR, MIN(HEN_SUMI_FL) AS HEN_SUMI_FL " & _
                                        "FROM D08_SYUKKA GROUP BY KAISYA_CD, JDATA_NO, JMEI_SEQ) AS D08 ON " & _
                                        "B.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & " AND " & _
                                        " D08.JDATA_NO = B.JDATA_NO AND D08.JMEI_SEQ = B.JMEI_SEQ AND " & _
                                        "D08.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            'ＷＨＥＲＥ
            selectList.AppendLine("WHERE " & MakeJokenSQL())
            selectList.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ＯＲＤＥＲ
            selectList.AppendLine("ORDER BY ")
            ' Each chosen sort column is followed by a comma because JDATA_NO always comes next,
            ' and LINE_NO is appended unless it was already chosen. For example, sort column
            ' H.DEN_YMD with DESC gives ORDER BY H.DEN_YMD DESC, B.JDATA_NO ASC , B.LINE_NO ASC.
            For i As Integer = 0 To 2
                If gintFK12_SortCol(i) <> "" Then
                    selectList.AppendLine(gintFK12_SortCol(i) & " " & gstrFK12_SortType(i) & ", ")
                End If
            Next
            selectList.AppendLine(" B.JDATA_NO ASC ")
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And _
                    Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And _
                    Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                selectList.AppendLine(" , B.LINE_NO ASC")
            End If

            'データ取得
            intRet = gcnnMain.ExecuteAdapter(selectList.ToString, PO_ds, "")
            If intRet < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Return lngResult
            End If

            Return 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString() & vbCrLf & st.GetMethod.Name
        End Try

        Return lngResult
    End Function

End Module
