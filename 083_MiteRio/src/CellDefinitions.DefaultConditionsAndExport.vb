' Builds the search conditions and column layouts for the sales listings, fills the sort-key combo
' boxes, and runs the export query over sales data. SetDefaultJoken first resets the shared
' m_Joken through Joken.Initialize and then overlays one preset's keys, row layout and page
' settings, placing each column with AddHyoji. GetExportData reads module-level selections (the
' FK12 column list, the three sort columns and directions, and the company and terminal codes) and
' builds one SELECT statement. It gets the WHERE conditions from MakeJokenSQL and fills the
' caller's DataSet through gcnnMain. The public methods catch their own exceptions and report them
' through a message string or a message box.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBReport
Imports System.Text
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Module CellDefinitions

    ''' <summary>
    ''' Holds every search, grouping and layout setting for one listing. As a Structure it is copied
    ''' on assignment, and its arrays and lists stay Nothing until Initialize runs, so Initialize
    ''' must be called before any Key(n) or AddHyoji access.
    ''' </summary>
    Public Structure Joken
        Public DenYmdFr As String
        Public DenYmdTo As String
        Public KikanFromFr As String
        Public KikanFromTo As String
        Public KikanToFr As String
        Public KikanToTo As String
        Public SimeYmdFr As String
        Public SimeYmdTo As String

        ''' <summary>
        ''' Three parallel four-element arrays created by Initialize; a given index describes the
        ''' same key slot in all three.
        ''' </summary>
        Public ColNm_Key() As String
        Public ColNm_KeyRm() As String
        Public ColNm_KeyIsDate() As Boolean

        Public NeedKesiSyukei As Boolean
        Public NeedKikanFromTo As Boolean

        Public JokenNm As String

        ''' <summary>
        ''' Grouping keys, also four elements. The presets in SetDefaultJoken fill only indexes 1 to
        ''' 3, so index 0 keeps the empty string set by Initialize.
        ''' </summary>
        Public Key() As String
        Public GokeiOn() As Boolean
        Public SyukeiGokei As SummaryType
        Public LineCount As Integer
        Public KesiAll As Boolean
        Public KesiZan As Boolean
        Public ZeiKomi As Boolean
        Public Rental As Boolean
        Public Hanbai As Boolean
        Public ZeiSyutuHou As genmZeiSansyutu
        Public KeizokuDen As enmKeizokuDenState
        Public KessanJogai As Boolean

        ''' <summary>
        ''' Columns for the first and second printed line of each record. AddHyoji stamps each
        ''' cell's X as its zero-based position in its list and its Y as 0 or 1.
        ''' </summary>
        Public Hyoji_1 As List(Of CellDef)
        Public Hyoji_2 As List(Of CellDef)

        Public DenNoFr As String
        Public DenNoTo As String
        Public KeijoOn As Boolean
        Public KeijoOff As Boolean

        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String

        ''' <summary>
        ''' Fr/To pairs hold range bounds as text and _Like fields hold partial-match text;
        ''' Initialize sets each to an empty string.
        ''' </summary>
        Public TokskCdFr As String
        Public TokskCdTo As String
        Public GenbaNm_Like As String
        Public HaitKbn As String
        Public Gotantou_Like As String
        Public TokskTno_Like As String
        Public Kenmei_Like As String
        Public Tekiyou_Like As String
        Public Memo_Like As String
        Public Torihiki As enmJokenTorihiki

        Public JyuNoFr As String
        Public JyuNoTo As String
        Public KensyuNoFr As String
        Public KensyuNoTo As String
        Public SeibiUriNoFr As String
        Public SeibiUriNoTo As String
        Public SimeType_Tuki As Boolean
        Public SimeType_Tudo As Boolean

        Public InpmanCd As String
        Public ChgYmdFr As String
        Public ChgYmdTo As String

        Public DenkuCd As String
        Public SoukoCd As String
        Public HinCdFr As String
        Public HinCdTo As String
        Public Hinmei_Like As String
        Public HinNm2_Like As String
        Public HinSyuCd1 As String
        Public HinSyuCd2 As String
        Public HinSyuCd3 As String
        Public SurFr As String
        Public SurTo As String
        Public TankaFr As String
        Public TankaTo As String
        Public KinFr As String
        Public KinTo As String
        Public GenkaFr As String
        Public GenkaTo As String
        Public KadouNissuFr As String
        Public KadouNissuTo As String
        Public HosyoNissuFr As String
        Public HosyoNissuTo As String
        Public IdleNissuFr As String
        Public IdleNissuTo As String
        Public SirskCd As String
        Public Bikou_Like As String
        Public Mark As String

        '共通
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public TokskBnrCd As String
        Public TokskSime As String
        Public NyukinGrpKbn As String
        Public TokJigyouCd As String
        Public TokBukaCd As String
        Public TokTanCd As String
        Public NyukojiChk As Boolean
        Public SyukkojiChk As Boolean
        Public MukouCk As Boolean
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String

        '帳票用------------------------------------------------------------------------
        Public KaiPage As Boolean
        ''' <summary>
        ''' Page settings used only for printed output; SetDefaultJoken overrides them for each
        ''' preset.
        ''' </summary>
        Public DesignSheetNm As String
        Public PageRowCount As Integer
        Public DataStartLine As Integer     'テンプレートでデータの表示が始まる行

        ''' <summary>
        ''' Restores every field to its default: strings to empty, include-style flags to True, and
        ''' the four-slot arrays and both column lists recreated. Because the lists are replaced
        ''' with new instances, any column layout added earlier is dropped.
        ''' </summary>
        Public Sub Initialize()

            DenYmdFr = ""
            DenYmdTo = ""
            KikanFromFr = ""
            KikanFromTo = ""
            KikanToFr = ""
            KikanToTo = ""
            SimeYmdFr = ""
            SimeYmdTo = ""

            ' Each key array gets exactly four elements, so valid indexes are 0 to 3.
            ColNm_Key = {"", "", "", ""}
            ColNm_KeyRm = {"", "", "", ""}
            ColNm_KeyIsDate = {False, False, False, False}

            NeedKesiSyukei = False
            NeedKikanFromTo = False

            JokenNm = ""

            Key = {"", "", "", ""}
            ' Only the first two subtotal slots are on by default; slots 2 and 3 start off.
            GokeiOn = {True, True, False, False}
            SyukeiGokei = SummaryType.meisai
            ' The default is two lines per record. The total presets never set LineCount, so they
            ' keep this 2.
            LineCount = 2
            KesiAll = True
            KesiZan = True
            ZeiKomi = True
            Rental = True
            Hanbai = True
            ZeiSyutuHou = genmZeiSansyutu.Denpyo
            KeizokuDen = enmKeizokuDenState.All
            KessanJogai = False

            ' New empty lists are created here; without this, AddHyoji would throw on the Count of
            ' a list that is Nothing.
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)

            DenNoFr = ""
            DenNoTo = ""
            KeijoOn = True
            KeijoOff = True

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

            JyuNoFr = ""
            JyuNoTo = ""
            KensyuNoFr = ""
            KensyuNoTo = ""
            SeibiUriNoFr = ""
            SeibiUriNoTo = ""
            SimeType_Tuki = True
            SimeType_Tudo = True

            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""

            DenkuCd = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            Hinmei_Like = ""
            HinNm2_Like = ""
            HinSyuCd1 = ""
            HinSyuCd2 = ""
            HinSyuCd3 = ""
            SurFr = ""
            SurTo = ""
            TankaFr = ""
            TankaTo = ""
            KinFr = ""
            KinTo = ""
            GenkaFr = ""
            GenkaTo = ""
            KadouNissuFr = ""
            KadouNissuTo = ""
            HosyoNissuFr = ""
            HosyoNissuTo = ""
            IdleNissuFr = ""
            IdleNissuTo = ""
            SirskCd = ""
            Bikou_Like = ""
            Mark = ""

            '共通
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            TokskBnrCd = ""
            TokskSime = ""
            NyukinGrpKbn = ""
            TokJigyouCd = ""
            TokBukaCd = ""
            TokTanCd = ""
            ' These three check flags default to True, just like the other include-style flags
            ' such as KeijoOn and SimeType_Tuki.
            NyukojiChk = True
            SyukkojiChk = True
            MukouCk = True
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""

            '帳票用------------------------------------------------------------------------
            KaiPage = False
            DesignSheetNm = ""
            ' The default of 60 rows matches the detail presets; the total presets lower it to 58.
            PageRowCount = 60
            DataStartLine = 8       'テンプレートでデータの表示が始まる行
        End Sub

        ''' <summary>
        ''' Appends a cell to one of the two display lines. Only the value 2 selects the second
        ''' line; any other number, including 0 or 3, goes to the first line.
        ''' </summary>
        Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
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

    Partial Public Structure GoukeiStruct
        ''' <summary>
        ''' Accumulator for one total row: up to three key code/name pairs plus Decimal sums for
        ''' quantity, amounts, cost and tax.
        ''' </summary>
        Public Key1Cd As String
        Public Key1Nm As String
        Public Key2Cd As String
        Public Key2Nm As String
        Public Key3Cd As String
        Public Key3Nm As String

        ''' <summary>
        ''' Decimal amounts avoid rounding drift when many rows are summed.
        ''' </summary>
        Public Sur As Decimal
        Public NormalKin As Decimal
        Public KihonKin As Decimal
        Public Kin As Decimal
        Public Zeioff As Decimal
        Public Genka As Decimal
        Public Zei As Decimal
    End Structure

    ''' <summary>
    ''' Loads a named preset into m_Joken. It returns 0 on success and -255 when the name is unknown
    ''' or an exception occurs; in both failure cases PO_ErrMsg explains why.
    ''' </summary>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNC_NAME As String = "SetDefaultJoken"
        ' The failure value is set first, so every early exit, including the unknown-name branch,
        ' returns -255 without setting it again.
        SetDefaultJoken = -255

        Try
            PO_ErrMsg = ""

            ' Resets everything before the preset is applied, so settings from a preset loaded
            ' earlier never carry over. This call also creates the arrays that the Key(n)
            ' assignments below rely on.
            m_Joken.Initialize()

            ' The preset name must match one of the literal captions exactly, including full-width
            ' spaces and brackets; any other text falls through to Case Else.
            Select Case PI_JokenNm
                Case "得意先別売上明細表"
                    With m_Joken
                        .JokenNm = "得意先別売上明細表"
                        .DesignSheetNm = "得意先別売上明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        ' Keys 1 to 3 are the grouping order. An empty string, as in several
                        ' presets, leaves that level unused.
                        .Key(1) = "得意先"
                        .Key(2) = "現場"
                        .Key(3) = "伝票No"

                        .LineCount = 1
                        .Rental = True
                        .Hanbai = True
                        ' The office filter is prefilled with the login office only when the
                        ' global initial-office setting says so; otherwise JigyouCd stays empty
                        ' from Initialize.
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou

                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("日数"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    End With

                Case "商品別売上明細表"
                    With m_Joken
                        .JokenNm = "商品別売上明細表"
                        .DesignSheetNm = "商品別売上明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "商品"
                        .Key(2) = "伝票No"
                        .Key(3) = ""

                        .LineCount = 1
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou

                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("日数"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    End With

                Case "担当者別売上明細表"
                    With m_Joken
                        .JokenNm = "担当者別売上明細表"
                        .DesignSheetNm = "担当者別売上明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "担当者"
                        .Key(2) = "現場"
                        .Key(3) = ""

                        .LineCount = 1
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou

                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("日数"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    End With

                Case "現場別売上明細表　(２行形式)"
                    With m_Joken
                        .JokenNm = "現場別売上明細表　(２行形式)"
                        .DesignSheetNm = "現場別売上明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8

                        .Key(1) = "現場"
                        .Key(2) = "伝票No"
                        .Key(3) = "受注No"

                        .LineCount = 2
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou

                        ' Traced through AddHyoji: 現場ｺｰﾄﾞ goes to (0,0) and 現場名１ to (0,1), 伝票No to
                        ' (1,0) and 受注No to (1,1), and so on up to 仕入先 at (13,0) and 備考 at (13,1).
                        .AddHyoji(1, MakeCellDef("現場ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("伝票No"))
                        .AddHyoji(2, MakeCellDef("受注No"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("売上日"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("期間FROM"))
                        .AddHyoji(2, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("期間TO"))
                        .AddHyoji(2, MakeCellDef("倉庫"))
                        .AddHyoji(1, MakeCellDef("配達区分"))
                        .AddHyoji(2, MakeCellDef(""))
                        .AddHyoji(1, MakeCellDef("日数"))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料原価"))
                        .AddHyoji(2, MakeCellDef("基本料"))
                        .AddHyoji(1, MakeCellDef("仕入先"))
                        .AddHyoji(2, MakeCellDef("備考"))
                    End With

                ' The total presets add no display columns and switch SyukeiGokei to a summary
                ' type, so their Hyoji lists stay empty.
                Case "売上合計表"
                    With m_Joken
                        .JokenNm = "売上合計表"
                        .DesignSheetNm = "売上合計表"
                        .PageRowCount = 58
                        .DataStartLine = 8

                        .Key(1) = "現場"
                        .Key(2) = "商品"
                        .Key(3) = ""

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        ' Totals are shown tax-exclusive here because ZeiKomi is set to False,
                        ' unlike the default of True.
                        .SyukeiGokei = SummaryType.Total
                        .ZeiKomi = False
                        .Rental = True
                        .Hanbai = True
                    End With

                Case "売上合計表(消費税集計)"
                    With m_Joken
                        .JokenNm = "売上合計表(消費税集計)"
                        .DesignSheetNm = "売上合計表(消費税集計)"
                        .PageRowCount = 58
                        .DataStartLine = 8

                        .Key(1) = "税区分"
                        .Key(2) = "税率"
                        .Key(3) = ""

                        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then .JigyouCd = gstrInpJigyou
                        ' The tax-summary preset groups by tax category and rate. It leaves Rental
                        ' and Hanbai at the True defaults from Initialize.
                        .SyukeiGokei = SummaryType.TotalWithTax
                        .ZeiKomi = True
                        .ZeiSyutuHou = genmZeiSansyutu.Denpyo
                    End With

                ' For an unknown name, m_Joken has already been reset by Initialize, so callers
                ' see the defaults rather than the previous preset.
                Case Else
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    Exit Function
            End Select

            SetDefaultJoken = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the declaring
            ' type and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Fills the three sort-key combos with the same choices. The second and third combos get a
    ''' leading blank entry, so they can be left unused, while the first always holds a real key.
    ''' </summary>
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)
        Const THIS_FUNC_NAME As String = "SetSortCombo"
        Dim WW_ERR_MES As String = ""
        Dim WW_ComboBox As Ctl_GcColorCombo

        Try

            ' J chooses which combo the shared With block fills; any value other than 1 or 2 maps
            ' to the third combo.
            For J = 1 To 3
                Select Case J
                    Case 1
                        WW_ComboBox = PO_Combo1
                    Case 2
                        WW_ComboBox = PO_Combo2
                    Case Else
                        WW_ComboBox = PO_Combo3
                End Select
                With WW_ComboBox
                    .Items.Clear()
                    ' With this blank entry, index 0 means no sort for combos 2 and 3, but index 0
                    ' in combo 1 is 得意先.
                    If J <> 1 Then .AddList("", "")

                    .AddList("得意先", "得意先")
                    .AddList("現場", "現場")
                    .AddList("倉庫", "倉庫")
                    .AddList("商品", "商品")
                    .AddList("売上日", "売上日")
                    .AddList("売上年月", "売上年月")
                    .AddList("請求締日", "請求締日")
                    .AddList("伝票No", "伝票No")
                    .AddList("受注No", "受注No")
                    .AddList("配達日", "配達日")
                    .AddList("期間FROM", "期間FROM")
                    .AddList("期間TO", "期間TO")
                    .AddList("検収No", "検収No")
                    .AddList("整備売上No", "整備売上No")
                    .AddList("返却日", "返却日")
                    .AddList("種別", "種別")
                    .AddList("内訳区分", "内訳区分")
                    .AddList("配達区分", "配達区分")
                    .AddList("商品カナ名", "商品カナ名")
                    ' These three entries take their text from the global product-category names,
                    ' so the text and value match whatever those names hold at call time.
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList("商品分類全て", "商品分類全て")
                    .AddList("担当者", "担当者")
                    .AddList("事業所", "事業所")
                    .AddList("入金ｸﾞﾙｰﾌﾟ", "入金ｸﾞﾙｰﾌﾟ")
                    .AddList("仕入先", "仕入先")
                    .AddList("税区分", "税区分")
                    .AddList("税率", "税率")

                End With
            Next J

            ' After this, combo 1 shows 得意先 and combos 2 and 3 show the blank entry.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf &
                         sf.GetMethod.ReflectedType.ToString & vbCrLf &
                         sf.GetMethod.Name

        Finally
            ' The error is shown in Finally, so the message box appears only when the Catch block
            ' filled WW_ERR_MES.
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the export query from the selected columns, the current conditions and the sort
    ''' settings, then fills PO_ds. It returns 0 on success and -255 on any failure, with PO_ErrMsg
    ''' explaining the failure.
    ''' </summary>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNC_NAME As String = "GetExportData"
        Dim WW_SQL As New StringBuilder
        Dim WW_Col As String
        ' Single quotes in the company code are doubled before the code is embedded in SQL
        ' literals; the terminal ID is treated the same way further down.
        Dim WW_KaiCd As String = VB.Replace(gstrKaiCd, "'", "''")
        GetExportData = -255

        Try
            PO_ErrMsg = ""

            ' Joins the SQL expressions of the selected columns with commas. For example,
            ' expressions A, B and C produce "A, B, C".
            WW_Col = ""
            For I = 0 To VB.UBound(FK12.gusrFK12_ColSelect)
                If WW_Col <> "" Then WW_Col &= ", "
                WW_Col &= FK12.gusrFK12_ColSelect(I).SqlColNm
            Next

            ' Unreconciled amounts come from a work table, so it is built before the query runs,
            ' and only when some selected column mentions MIKESI_KIN. If the build fails, the
            ' method exits with -255 and the message set by MakeWkTbl_Kesi.
            If WW_Col.IndexOf("MIKESI_KIN") >= 0 Then
                If MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then Exit Function
            End If

            ' DISTINCT removes duplicate rows that one-to-many joins can create. DATA_NO and
            ' LINE_NO are always selected first so each sales line stays distinct and can be
            ' ordered.
            WW_SQL.AppendLine("SELECT DISTINCT ")
            WW_SQL.AppendLine(" B.DATA_NO, B.LINE_NO, ")
            WW_SQL.AppendLine(WW_Col)
            WW_SQL.AppendLine("FROM ")

            ' The sales header H is the base table; every join below except the work table is
            ' limited to the same company code.
            WW_SQL.AppendLine("D11_URI_HD AS H ")
            ' The detail joins follow the fragment returned by MakeJoinTblSQL_Bd, and later joins
            ' refer to alias B, so that fragment must define it.
            WW_SQL.Append(MakeJoinTblSQL_Bd())
            ' Inspection, maintenance-sales and order data are LEFT joined, so sales lines without
            ' them are still returned with NULLs in those columns.
            WW_SQL.AppendLine("LEFT JOIN D53_KENSYU_HD AS D53 ON " &
                              " D53.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND " &
                              "D53.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN D54_KENSYU_BD AS D54 ON " &
                              " D54.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND " &
                              " D54.KENSYU_MEI_SEQ = B.KENSYU_MEI_SEQ AND " &
                              "D54.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN D57_SEIBIURI_HD AS D57 ON " &
                              " D57.SEIBIURI_DATA_NO = H.SEIBIURI_DATA_NO AND " &
                              "D57.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON " &
                              " JH.JDATA_NO = B.JDATA_NO AND " &
                              "JH.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " &
                              " JB.GYO_SYU_FL = " & genmGyoSyuFl.Meisai & "AND " &
                              " JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND " &
                              "JB.KAISYA_CD = '" & WW_KaiCd & "' ")
            ' Customer and slip category are INNER joins, so a sales line whose customer or
            ' slip-category code has no master row is left out of the export.
            WW_SQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON " &
                              " TK.TOKSK_CD = H.TOKSK_CD AND " &
                              "TK.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M33_GENBA AS GE ON " &
                              " GE.TOKSK_CD = H.TOKSK_CD AND " &
                              "GE.GENBA_CD = H.GENBA_CD AND " &
                              "GE.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON " &
                              " HaitKB.HAIHEN_FL =  " & genmKB_HAIHEN.Haisya & " AND " &
                              " HaitKB.HAIHEN_CD = B.HAIT_KBN AND " &
                              "HaitKB.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " &
                              " DN.DENKU_CD = B.DENKU_CD AND " &
                              "DN.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON " &
                              "TN.TAN_CD = H.TAN_CD AND " &
                              "TN.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON " &
                              "JG.JIGYOU_CD = H.JIGYOU_CD AND " &
                              "JG.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M28_BUKA AS BK ON " &
                              "BK.BUKA_CD = H.BUKA_CD AND " &
                              "BK.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " &
                              " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " &
                              "HNS.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " &
                              " SO.SOUKO_CD = B.SOUKO_CD AND " &
                              "SO.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " &
                              " SK.SIRSK_CD = B.SIRSK_CD AND " &
                              "SK.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " &
                              " HN.HIN_CD = B.HIN_CD AND " &
                              "HN.KAISYA_CD = '" & WW_KaiCd & "' ")
            ' The product category tables are hierarchical. Level 2 matches on the level-1 code as
            ' well, and level 3 matches on the level-1 and level-2 codes, so a child code only
            ' matches under its own parent.
            WW_SQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " &
                              " HNB1.HIN_BNR_KBN = '1' AND " &
                              " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND " &
                              "HNB1.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " &
                              " HNB2.HIN_BNR_KBN = '2' AND " &
                              " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " &
                              " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND " &
                              "HNB2.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " &
                              " HNB3.HIN_BNR_KBN = '3' AND " &
                              " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " &
                              " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " &
                              " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND " &
                              "HNB3.KAISYA_CD = '" & WW_KaiCd & "' ")
            WW_SQL.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB ON " &
                              " TKB.TOKSK_BNR_CD = TK.TOKSK_BNR_CD AND " &
                              "TKB.KAISYA_CD = '" & WW_KaiCd & "' ")
            ' M29_TANTO is joined a second time under another alias, this time for the customer's
            ' sales rep, while TN holds the staff member on the sales header.
            WW_SQL.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON " &
                              " TokTN.TAN_CD = TK.EIG_TNT_CD AND " &
                              "TokTN.KAISYA_CD = '" & WW_KaiCd & "' ")

            ' This join reads the same work table built earlier, filtered to this terminal's rows,
            ' and it appears only under the same MIKESI_KIN test that built the table.
            If WW_Col.IndexOf("MIKESI_KIN") >= 0 Then
                WW_SQL.AppendLine("LEFT JOIN WLU01_URI_MIKESI AS " &
                                                   "KESI ON " &
                                                   " KESI.DATA_NO = B.DATA_NO AND " &
                                                   "KESI.MEI_SEQ = B.MEI_SEQ AND " &
                                                   " KESI.TANID = '" & VB.Replace(gstrTanmatu, "'", "''") & "' AND " &
                                                   "KESI.KAISYA_CD = '" & WW_KaiCd & "' ")
            End If

            ' The company condition is appended right after the MakeJokenSQL text with no
            ' connector added here. That text must therefore be empty or end with a connector such
            ' as AND.
            WW_SQL.AppendLine("WHERE " & MakeJokenSQL(False, False))
            ' The header company filter closes the WHERE clause.
            WW_SQL.AppendLine(" H.KAISYA_CD = '" & WW_KaiCd & "' ")

            WW_SQL.AppendLine("ORDER BY ")
            ' Each non-empty sort column is written with its direction and a trailing comma, so
            ' the fixed DATA_NO term below always closes the list validly.
            For J As Integer = 0 To 2
                If gintFK12_SortCol(J) <> "" Then
                    WW_SQL.AppendLine(gintFK12_SortCol(J) & " " & gstrFK12_SortType(J) &
                        ", ")
                End If
            Next
            ' DATA_NO always ends the sort, so rows with equal user keys come out in a stable
            ' order.
            WW_SQL.AppendLine(" B.DATA_NO ASC ")
            ' LINE_NO is added only if none of the three sort columns, after trimming, is already
            ' B.LINE_NO, which keeps that column from appearing twice in ORDER BY. For example,
            ' with only the first sort set, to column X descending, the clause becomes X DESC,
            ' B.DATA_NO ASC, B.LINE_NO ASC.
            If (VB.Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And
                VB.Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And
                VB.Trim(gintFK12_SortCol(2)) <> "B.LINE_NO") Then WW_SQL.AppendLine(" , B.LINE_NO ASC")

            ' A negative return from the adapter is turned into a read-failure message, and the
            ' method returns -255.
            If gcnnMain.ExecuteAdapter(WW_SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            ' Success is signalled only after the DataSet has been filled.
            GetExportData = 0

        Catch ex As Exception
            ' Exceptions from the work-table build, the SQL build or the fill all end here.
            ' PO_ErrMsg gets the exception text plus this method's type and name, and the return
            ' value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf &
                        sf.GetMethod.Name
        End Try

    End Function
End Module
