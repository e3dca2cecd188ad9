''' <summary>売上伝票 (D11_URI_HD / D12_URI_BD).</summary>
Public Class CLS_D11_Uri
    ''' <summary>
    ''' Reads, rebuilds and saves sales slips kept as a header row in D11_URI_HD with body rows in
    ''' D12_URI_BD, together with the invoice ledger R12_SEIQ, the collection schedule
    ''' R13_KAISYU_YOTEI and optional log tables. GetDenpyoLst builds one WHERE clause from m_Joken
    ''' and runs it twice, once for headers and once for bodies, nesting each body row under its
    ''' header and folding each base-charge row into the normal line just before it. Before saving,
    ''' a caller can run SetBdList_DenpyoZei to rebuild slip-level tax lines and SetHd_KaisyuKin to
    ''' prepare the collection total, both working on the same gtypUriHd that is then passed to an
    ''' insert, update or delete entry point. Every one of those entry points ends in Write, which
    ''' checks the date window and counters, deletes the old rows and reinserts the whole slip,
    ''' starting and committing its own transaction only when PI_CanCommit is True. The remaining
    ''' public methods touch order and warehouse tables used when sales are made from shipments.
    ''' </summary>
    Private Const C_DEN_BNR_CD As String = "5"
    ''' <summary>
    ''' Reserved DEN_NO of the invoice-time bulk tax slip; the ordinary insert, update and delete
    ''' entry points refuse a structure carrying it, and Write keeps it on add instead of replacing
    ''' it with a numbered DEN_NO.
    ''' </summary>
    Private Const C_IKKATU_DEN_NO As Integer = 999999999
    ''' <summary>
    ''' Column order here must match the value array built in InsertHd one for one, because Insert
    ''' pairs names with values by position; KAISYA_CD, CNTER, MNT_YMD and CHG_YMD are appended by
    ''' Insert and must not be listed here.
    ''' </summary>
    Private Const C_HD_COLS As String = "DATA_NO,DEN_NO,DEN_YMD,HAIT_YMD,HAIT_TIME,START_YMD,SETL_YMD,MON_SIMYMD,SIME_YMD,SIME_YMD_INIT,SIME_TYPE,KESSAN_SETL_YMD,ARAI_KESSAN_SETL_YMD," &
        "TOKSK_CD,TOKSK_NM1,TOKSK_NM2,SEQSK_CD,GENBA_CD,GENBA_NM1,GENBA_NM2,KENMEI,POST_NO,ADR1,ADR2,TELNO,TOKSK_TNO,GOTANTOU,TAN_CD,BUKA_CD,JIGYOU_CD,GENKAKE_FL,TAX_PROC_FL," &
        "KEIJO_FL,KEIZOKU_FL,KEIZOKU_INIT_FL,TOKSK_KESSAN_FL,JDATA_NO,JYU_NO,HDATA_NO,MDATA_NO,KENSYU_DATA_NO,SEIBIURI_DATA_NO,IMPORT_FL,TENSO_FL,DEN_FL,TEKI_CD,TEKI_NM,MEMO,HENK_YMD,TOTAL_KIN,LINE_CNT,INPMAN"
    ''' <summary>
    ''' Same positional rule as the header list, against the array in InsertBd; DATA_NO is put in
    ''' front by InsertBd, so it is left out here.
    ''' </summary>
    Private Const C_BD_COLS As String = "MEI_SEQ,LINE_NO,GYO_SYU_FL,DENKU_CD,JDATA_NO,JYU_NO,JMEI_SEQ,JLINE_NO,SYUKKA_DATA_NO,HENK_DATA_NO,KENSYU_DATA_NO,KENSYU_MEI_SEQ,SEIBIURI_DATA_NO,SEIBIURI_MEI_SEQ," &
        "SOUKO_CD,SIRSK_CD,HIN_CD,HIN_NM1,KIKAKU,HIN_SYU_CD,KAZEI_CD,ZEIRIT,SUR,TANI_NM,TANKA,KIN,GENTANKA,GENKA,ZEIOFF,ZEI,IKKATUZEI,TUKISU,NISSU,KIKAN_FROM,KIKAN_TO," &
        "HOSYO_NISSU,HOSYO_TEKIYOU_NISSU,IDLE_NISSU,IDLE_NOBE_NISSU,KADOU_NISSU,HAIT_KBN,KEIZOKU_FL,SEIBI_FL,BIKOU,CHECK_MK,INPMAN"

    ''' <summary>
    ''' Supplied by the constructor; every query, both transactions (in Write and
    ''' InsertKaisyuYoteiDataToDB) and the error text added to messages go through it.
    ''' </summary>
    Private m_Com01 As Com01
    ''' <summary>GetDenpyoLst の検索条件（GetOneDenpyo はデータNoだけに置き換える）</summary>
    Public m_Joken As gtypSearch

#Region "列挙・構造体"
    ''' <summary>
    ''' Instruction carried by header, body and base lines; Write deletes the stored slip and
    ''' reinserts it, so lines marked Del simply are not reinserted, while Skip, Add and Upd lines
    ''' are all written alike.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>
    ''' Write acts on ReMake alone; on update or delete the slip's R13 rows are already removed by
    ''' DATA_NO, so None and DeleteOnly both leave the slip without schedule rows.
    ''' </summary>
    Public Enum enmAutoMakeKaisyuYotei
        None = 0        '更新しない
        DeleteOnly = 1  '削除のみ
        ReMake = 2      '削除後、新規作成
    End Enum

    ''' <summary>売上入力（D11）の明細の項目番号</summary>
    Public Enum enmSpdFld
        Check = 29
        DelChk = 0
        HinCd = 3
        HinNm1 = 4
        Kikaku = 5
        SoukoRM = 6
        Sur = 7
        Tani = 8
        HinSyuRm = 9
        Kikan = 10
        KikanTo = 12
        Tukisu = 14
        Nissu = 15
        GenTanka = 16
        Genka = 17
        Tanka = 18
        Kin = 19
        KihonTanka = 22
        KihonKin = 23
        KihonGentanka = 20
        KihonGenka = 21
        KazeiRM = 30
        SirskRM = 24
        Bikou = 25
        HidOther = 31
    End Enum

    ''' <summary>基本料行（GYO_SYU_FL＝基本行）</summary>
    Public Structure gtypUriBd2
        ''' <summary>
        ''' True only after SetToStructBd2 loaded a row or the caller sets it; Write inserts the
        ''' base row only when this is True and KousinSiji is not Del.
        ''' </summary>
        Dim ExistLine As Boolean
        Dim KAZEI_CD, KAZEI_RM As String
        Dim ZEIRIT As Integer
        Dim TANKA, KIN, GENTANKA, GENKA, ZEIOFF, ZEI, IKKATUZEI As Decimal
        ''' <summary>
        ''' -1 after Initialize means not read from the database.
        ''' </summary>
        Dim CNTER As Integer
        Dim KousinSiji As enmKouSiji
        Public Sub Initialize()
            ExistLine = False : KAZEI_CD = "" : KAZEI_RM = "" : ZEIRIT = 0
            TANKA = 0 : KIN = 0 : GENTANKA = 0 : GENKA = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0
            CNTER = -1 : KousinSiji = enmKouSiji.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' One normal body line; InsertBd writes only the fields named in C_BD_COLS, and the group
    ''' after KihonLine holds lookup names, item master, order and shipment values kept in memory
    ''' only.
    ''' </summary>
    Public Structure gtypUriBd
        ''' <summary>
        ''' A line with DelChk True is left out of MEI_SEQ numbering, tax totals, the collection
        ''' total, the header totals and the insert, the same as a line with KousinSiji Del.
        ''' </summary>
        Dim DelChk As Boolean
        ''' <summary>
        ''' MEI_SEQ 0 means not yet numbered; SetBdList_DenpyoZei gives such lines numbers above
        ''' every MEI_SEQ already used. LINE_NO values from gunyTAX_LAST_LINE_NO upward mark slip
        ''' tax lines.
        ''' </summary>
        Dim MEI_SEQ, LINE_NO As Integer
        Dim DENKU_CD As String
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim JMEI_SEQ, JLINE_NO, CNTER_Jyu, SYUKKA_DATA_NO, HENK_DATA_NO, KENSYU_DATA_NO, KENSYU_MEI_SEQ, SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, SEIBIURI_LINE_NO As Integer
        Dim SOUKO_CD, SIRSK_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, KAZEI_CD As String
        Dim ZEIRIT As Integer
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim TANKA, KIN, GENTANKA, GENKA, ZEIOFF, ZEI, IKKATUZEI, TUKISU, NISSU As Decimal
        Dim KIKAN_FROM, KIKAN_TO As String
        Dim HOSYO_NISSU, HOSYO_TEKIYOU_NISSU, IDLE_NISSU, IDLE_NOBE_NISSU, KADOU_NISSU As Decimal
        Dim HAIT_KBN As String
        Dim KEIZOKU_FL, SEIBI_FL, SYUKKA_FL, SET_OYAKO_FL As Integer
        Dim BIKOU As String
        Dim CHECK_MK As Integer
        Dim HENK_YMD, TRK_YMD, MNT_YMD, CHG_YMD, INPMAN As String
        Dim CNTER As Integer
        Dim KousinSiji As enmKouSiji
        Dim KihonLine As gtypUriBd2
        '以下は関連テーブル・受注・出荷から取得し格納する項目
        Dim DENKU_RM, SOUKO_RM, SIRSK_RM, HIN_SYU_RM, KAZEI_RM As String
        Dim HIN_SYU_BNR As genmHinSyuBnr
        Dim KensyuHinCd, KensyuHinNm As String
        Dim Hin_JIGYOU_CD As String
        Dim Hin_ZAIKO_YOUHI As genmZaikoYouhi
        Dim Hin_TANPIN_FL As Boolean
        Dim Hin_GENKA_HOU As genmGenkaHou
        Dim Hin_TANI_JUR As Decimal
        Dim Hin_HGEN_TNK_NUKI, Hin_HGEN_TNK_NUKI_HI, Hin_HGEN_TNK_NUKI_RENT, Hin_HGEN_TNK_NUKI_TUKI, Hin_HURI_TNK_NUKI_KIHON, Hin_MESSON_GEN_TNK_NUKI, Hin_MESSON_TNK_NUKI As Decimal
        Dim GenTnk_Standard, GenTnk_LastSir, GenTnk_SoukoAvg As Decimal
        Dim JyuHinSyuCd, JyuStartYmd, JyuBikou, JyuHenkKbn As String
        Dim JyuSur, JyuTanka, JyuKin, JyuGentanka, JyuGenka, JyuTukisu, JyuNissu As Decimal
        Dim SyukkaCnt_Other As Integer
        Dim SyukkaSur_Other, SyukkaHosyoNissu As Decimal
        Dim SyukkaIdleKbn As Integer
        ''' <summary>
        ''' Resets every field, including the nested KihonLine, so a variable reused for the next
        ''' row keeps nothing from the previous one; SetToStructBd calls it first.
        ''' </summary>
        Public Sub Initialize()
            DelChk = False : MEI_SEQ = 0 : LINE_NO = 0 : JDATA_NO = 0 : JMEI_SEQ = 0 : JLINE_NO = 0 : SYUKKA_DATA_NO = 0 : HENK_DATA_NO = 0 : KENSYU_DATA_NO = 0 : KENSYU_MEI_SEQ = 0
            SEIBIURI_DATA_NO = 0 : SEIBIURI_MEI_SEQ = 0 : SEIBIURI_LINE_NO = 0 : ZEIRIT = 0 : SUR = 0 : TANKA = 0 : KIN = 0 : GENTANKA = 0 : GENKA = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0
            TUKISU = 0 : NISSU = 0 : HOSYO_NISSU = 0 : HOSYO_TEKIYOU_NISSU = 0 : IDLE_NISSU = 0 : IDLE_NOBE_NISSU = 0 : KADOU_NISSU = 0 : KEIZOKU_FL = 0 : SEIBI_FL = 0 : SYUKKA_FL = 0 : SET_OYAKO_FL = 0 : CHECK_MK = 0
            HIN_SYU_BNR = 0 : Hin_ZAIKO_YOUHI = 0 : Hin_TANPIN_FL = False : Hin_GENKA_HOU = 0 : Hin_TANI_JUR = 0 : Hin_HGEN_TNK_NUKI = 0 : Hin_HGEN_TNK_NUKI_HI = 0 : Hin_HGEN_TNK_NUKI_RENT = 0
            Hin_HGEN_TNK_NUKI_TUKI = 0 : Hin_HURI_TNK_NUKI_KIHON = 0 : Hin_MESSON_GEN_TNK_NUKI = 0 : Hin_MESSON_TNK_NUKI = 0 : GenTnk_Standard = 0 : GenTnk_LastSir = 0 : GenTnk_SoukoAvg = 0
            JyuHenkKbn = "" : JyuSur = 0 : JyuTanka = 0 : JyuKin = 0 : JyuGentanka = 0 : JyuGenka = 0 : JyuTukisu = 0 : JyuNissu = 0 : SyukkaCnt_Other = 0 : SyukkaSur_Other = 0 : SyukkaHosyoNissu = 0 : SyukkaIdleKbn = 0
            DENKU_CD = "" : JYU_NO = "" : SOUKO_CD = "" : SIRSK_CD = "" : HIN_CD = "" : HIN_NM1 = "" : KIKAKU = "" : HIN_SYU_CD = "" : KAZEI_CD = "" : TANI_NM = ""
            KIKAN_FROM = "" : KIKAN_TO = "" : HAIT_KBN = "" : BIKOU = "" : HENK_YMD = "" : TRK_YMD = "" : MNT_YMD = "" : CHG_YMD = "" : INPMAN = ""
            DENKU_RM = "" : SOUKO_RM = "" : SIRSK_RM = "" : HIN_SYU_RM = "" : KAZEI_RM = "" : KensyuHinCd = "" : KensyuHinNm = "" : Hin_JIGYOU_CD = ""
            JyuHinSyuCd = "" : JyuStartYmd = "" : JyuBikou = ""
            CNTER = -1 : CNTER_Jyu = -1 : KousinSiji = enmKouSiji.Skip
            KihonLine.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Slip header plus its body list; the M32_ fields, collection fields and Max_MEI_SEQ are not
    ''' D11 columns and exist only for the save logic.
    ''' </summary>
    Public Structure gtypUriHd
        Dim KAISYA_CD As String
        Dim DATA_NO, DEN_NO As Integer
        Dim DEN_YMD, HAIT_YMD, HAIT_TIME, START_YMD, SETL_YMD, MON_SIMYMD, SIME_YMD, SIME_YMD_INIT As String
        Dim SIME_TYPE As genmSimeType
        Dim KESSAN_SETL_YMD, ARAI_KESSAN_SETL_YMD As String
        Dim TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SEQSK_CD, GENBA_CD, GENBA_NM1, GENBA_NM2, KENMEI, POST_NO, ADR1, ADR2, TELNO, TOKSK_TNO, GOTANTOU As String
        Dim TAN_CD, TAN_RM, BUKA_CD, JIGYOU_CD, JIGYOU_RM As String
        Dim GENKAKE_FL As genmGenKakeFl
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim KEIJO_FL As genmKeijoFl
        Dim KEIZOKU_FL, KEIZOKU_INIT_FL, TOKSK_KESSAN_FL, CHECK_FL As Integer
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim CNTER_Jyu, HDATA_NO, MDATA_NO, KENSYU_DATA_NO, SEIBIURI_DATA_NO, IMPORT_FL, TENSO_FL, DEN_FL As Integer
        Dim TEKI_CD, TEKI_NM, MEMO, HENK_YMD, TRK_YMD, MNT_YMD, CHG_YMD, INPMAN, INPMAN_RM As String
        ''' <summary>
        ''' Filled through joins that match only when the slip's KENSYU_DATA_NO or SEIBIURI_DATA_NO
        ''' is nonzero, so they read 0 otherwise.
        ''' </summary>
        Dim D53_KENSYU_NO, D57_SEIBIURI_NO As Integer
        ''' <summary>原価のみ変更中の伝票</summary>
        Dim IsGenkaOnlyEdit As Boolean
        ''' <summary>
        ''' Header update counter; Write checks it on update and delete only when it is 0 or more,
        ''' so -1 turns the check off.
        ''' </summary>
        Dim CNTER As Integer
        Dim JyuHaitYmd, JyuStartYmd As String
        '得意先マスタの項目
        Dim M32_CNTER As Integer
        Dim M32_KAISYU_CD_TUDO, M32_TAN_CD As String
        Dim M32_KNG_HSU_FL As genmKngHsuFl
        Dim M32_TAX_HSU_FL As genmTaxHsuFl
        '回収予定（都度締め）
        Dim AutoMake_KaisyuYoteiData As enmAutoMakeKaisyuYotei
        Dim GokeiKin_for_KaisyuYoteiData As Decimal
        Dim KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu
        Dim KousinSiji As enmKouSiji
        ''' <summary>
        ''' Highest MEI_SEQ seen while loading, or after SetBdList_DenpyoZei has numbered new lines.
        ''' </summary>
        Dim Max_MEI_SEQ As Integer
        ''' <summary>
        ''' Nothing until Initialize runs. Items are structures, so a line is changed by copying it
        ''' out, editing the copy and assigning it back to the same index.
        ''' </summary>
        Dim Bd As List(Of gtypUriBd)
        ''' <summary>
        ''' KAISYA_CD comes from the global gstrKaiCd, and Bd becomes a new empty list, which
        ''' GetDenpyoLst relies on when it adds body lines.
        ''' </summary>
        Public Sub Initialize()
            DATA_NO = 0 : DEN_NO = 0 : SIME_TYPE = 0 : GENKAKE_FL = 0 : TAX_PROC_FL = 0 : KEIJO_FL = 0 : KEIZOKU_FL = 0 : KEIZOKU_INIT_FL = 0 : TOKSK_KESSAN_FL = 0 : CHECK_FL = 0
            JDATA_NO = 0 : HDATA_NO = 0 : MDATA_NO = 0 : KENSYU_DATA_NO = 0 : SEIBIURI_DATA_NO = 0 : IMPORT_FL = 0 : TENSO_FL = 0 : DEN_FL = 0 : M32_KNG_HSU_FL = 0 : M32_TAX_HSU_FL = 0
            AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.None : GokeiKin_for_KaisyuYoteiData = 0 : KousinSiji = enmKouSiji.Skip : Max_MEI_SEQ = 0
            KAISYA_CD = gstrKaiCd
            DEN_YMD = "" : HAIT_YMD = "" : HAIT_TIME = "" : START_YMD = "" : SETL_YMD = "" : MON_SIMYMD = "" : SIME_YMD = "" : SIME_YMD_INIT = "" : KESSAN_SETL_YMD = "" : ARAI_KESSAN_SETL_YMD = ""
            TOKSK_CD = "" : TOKSK_NM1 = "" : TOKSK_NM2 = "" : TOKSK_RM = "" : SEQSK_CD = "" : GENBA_CD = "" : GENBA_NM1 = "" : GENBA_NM2 = "" : KENMEI = "" : POST_NO = "" : ADR1 = "" : ADR2 = ""
            TELNO = "" : TOKSK_TNO = "" : GOTANTOU = "" : TAN_CD = "" : TAN_RM = "" : BUKA_CD = "" : JIGYOU_CD = "" : JIGYOU_RM = "" : JYU_NO = ""
            TEKI_CD = "" : TEKI_NM = "" : MEMO = "" : INPMAN_RM = "" : D53_KENSYU_NO = 0 : D57_SEIBIURI_NO = 0 : IsGenkaOnlyEdit = False : HENK_YMD = "" : TRK_YMD = "" : MNT_YMD = "" : CHG_YMD = "" : INPMAN = "" : JyuHaitYmd = "" : JyuStartYmd = ""
            M32_KAISYU_CD_TUDO = "" : M32_TAN_CD = ""
            CNTER = -1 : CNTER_Jyu = -1 : M32_CNTER = -1
            KaisyuMstRec.Initialize()
            Bd = New List(Of gtypUriBd)
        End Sub
        ''' <summary>
        ''' A plain assignment would leave both copies sharing one Bd list; the clone gets its own
        ''' list, and because the items are structures that list copy also copies every line, so
        ''' edits to the clone's lines leave the original untouched.
        ''' </summary>
        Public Function Clone() As gtypUriHd
            Dim c As gtypUriHd = Me
            c.Bd = If(Bd Is Nothing, Nothing, New List(Of gtypUriBd)(Bd))
            Return c
        End Function
    End Structure

    ''' <summary>
    ''' A field filters only when set: nonzero numbers, non-blank strings, a GenkakeFl other than
    ''' None, and a KeizokuInitFl of 0 or more; Initialize leaves every filter off, with
    ''' KeizokuInitFl at -1.
    ''' </summary>
    Public Structure gtypSearch
        Dim DataNo_Fr, DataNo_To As Integer
        Dim DenNo_Fr, DenNo_To, DenYmd_Fr, DenYmd_To, SimeYmdInit_Fr, SimeYmdInit_To As String
        Dim JDataNo_Fr, JDataNo_To, SyukkaDataNo As Integer
        Dim GenkakeFl As genmGenKakeFl
        Dim SeqskCd As String
        Dim KeizokuInitFl As Integer
        ''' <summary>True: 検収から作られた伝票を除く</summary>
        Dim blnNotKensyu As Boolean
        ''' <summary>
        ''' Raw SQL text placed in front of D11.DATA_NO in the header query's ORDER BY, so it must
        ''' name columns by the aliases used in that query; DATA_NO stays the final tie-break.
        ''' </summary>
        Dim OrderBy As String
        Public Sub Initialize()
            DataNo_Fr = 0 : DataNo_To = 0 : JDataNo_Fr = 0 : JDataNo_To = 0 : SyukkaDataNo = 0 : GenkakeFl = genmGenKakeFl.None : blnNotKensyu = False
            DenNo_Fr = "" : DenNo_To = "" : DenYmd_Fr = "" : DenYmd_To = "" : SimeYmdInit_Fr = "" : SimeYmdInit_To = "" : SeqskCd = "" : OrderBy = ""
            KeizokuInitFl = -1
        End Sub
    End Structure
#End Region

    ''' <summary>
    ''' Rejects a missing connection at once so no later call needs a null check; m_Joken starts
    ''' with no filter.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D11_Uri初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub

#Region "読込"
    ''' <summary>1件の売上伝票を読み込む。0:成功 15:該当なし 他:失敗</summary>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypUriHd, ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        ' Narrows m_Joken to one DATA_NO and reuses GetDenpyoLst; on 0 the first list item is the
        ' slip, and on any other code PO_Struct is left as the caller passed it.
        m_Joken.Initialize()
        m_Joken.DataNo_Fr = PI_DataNo
        m_Joken.DataNo_To = PI_DataNo
        Dim lst As New List(Of gtypUriHd)
        Dim ret As Integer = GetDenpyoLst(lst, PO_ErrMsg, PI_GetHdOnly)
        If ret = 0 Then PO_Struct = lst(0)
        Return ret
    End Function

    ''' <summary>m_Joken に一致する売上伝票をデータNo毎にネストして読み込む。0:成功 15:該当なし 他:失敗</summary>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypUriHd), ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        ' One WHERE builder and one parameter list serve both the header and the body query, so
        ' the two always select the same slips.
        Dim prm As New List(Of Object) From {"@KAISYA_CD", gstrKaiCd}
        Dim w As New System.Text.StringBuilder(" WHERE D11.KAISYA_CD = @KAISYA_CD")
        With m_Joken
            ' A zero bound means no bound; setting both bounds to the same number, as GetOneDenpyo
            ' does, selects one slip.
            If .DataNo_Fr <> 0 Then w.Append(" AND D11.DATA_NO >= @DATA_NO_FR") : prm.AddRange({"@DATA_NO_FR", .DataNo_Fr})
            If .DataNo_To <> 0 Then w.Append(" AND D11.DATA_NO <= @DATA_NO_TO") : prm.AddRange({"@DATA_NO_TO", .DataNo_To})
            ' Slip numbers arrive as text; Val reads the leading digits, so "120" gives 120, and
            ' text with no leading digit gives 0, which still adds a condition on 0.
            If Trim(.DenNo_Fr) <> "" Then w.Append(" AND D11.DEN_NO >= @DEN_NO_FR") : prm.AddRange({"@DEN_NO_FR", CInt(Val(.DenNo_Fr))})
            If Trim(.DenNo_To) <> "" Then w.Append(" AND D11.DEN_NO <= @DEN_NO_TO") : prm.AddRange({"@DEN_NO_TO", CInt(Val(.DenNo_To))})
            If .JDataNo_Fr <> 0 Then w.Append(" AND D11.JDATA_NO >= @JDATA_NO_FR") : prm.AddRange({"@JDATA_NO_FR", .JDataNo_Fr})
            If .JDataNo_To <> 0 Then w.Append(" AND D11.JDATA_NO <= @JDATA_NO_TO") : prm.AddRange({"@JDATA_NO_TO", .JDataNo_To})
            ' Selects slips having at least one body line from that shipment; the whole slip,
            ' other lines included, is returned.
            If .SyukkaDataNo <> 0 Then w.Append(" AND D11.DATA_NO IN (SELECT DATA_NO FROM D12_URI_BD WHERE KAISYA_CD = @KAISYA_CD AND SYUKKA_DATA_NO = @SYUKKA_DATA_NO)") : prm.AddRange({"@SYUKKA_DATA_NO", .SyukkaDataNo})
            If .GenkakeFl <> genmGenKakeFl.None Then w.Append(" AND D11.GENKAKE_FL = @GENKAKE_FL") : prm.AddRange({"@GENKAKE_FL", CInt(.GenkakeFl)})
            ' Ymd strips slashes so an input like yyyy/mm/dd compares with the digit strings that
            ' InsertHd stores.
            If Trim(.DenYmd_Fr) <> "" Then w.Append(" AND D11.DEN_YMD >= @DEN_YMD_FR") : prm.AddRange({"@DEN_YMD_FR", Ymd(.DenYmd_Fr)})
            If Trim(.DenYmd_To) <> "" Then w.Append(" AND D11.DEN_YMD <= @DEN_YMD_TO") : prm.AddRange({"@DEN_YMD_TO", Ymd(.DenYmd_To)})
            If Trim(.SimeYmdInit_Fr) <> "" Then w.Append(" AND D11.SIME_YMD_INIT >= @SIME_INIT_FR") : prm.AddRange({"@SIME_INIT_FR", Com06_DDto99(Ymd(.SimeYmdInit_Fr))})
            If Trim(.SimeYmdInit_To) <> "" Then w.Append(" AND D11.SIME_YMD_INIT <= @SIME_INIT_TO") : prm.AddRange({"@SIME_INIT_TO", Com06_DDto99(Ymd(.SimeYmdInit_To))})
            ' Example: "'A','B'" splits into "'A'" and "'B'", each trimmed of blanks and quotes,
            ' giving IN (@SEQSK_CD0, @SEQSK_CD1) with values A and B; a single code gives one
            ' parameter.
            If Trim(.SeqskCd) <> "" Then
                '複数は 'A','B' の形で渡される
                Dim cds() As String = .SeqskCd.Split(","c)
                w.Append(" AND D11.SEQSK_CD IN (" & String.Join(", ", cds.Select(Function(c, i) "@SEQSK_CD" & i)) & ")")
                For i As Integer = 0 To cds.Length - 1
                    prm.AddRange({"@SEQSK_CD" & i, cds(i).Trim.Trim("'"c)})
                Next
            End If
            ' Left at -1 by Initialize, so this filter is added only when a caller sets 0 or more.
            If .KeizokuInitFl >= 0 Then w.Append(" AND D11.KEIZOKU_INIT_FL = @KEIZOKU_INIT_FL") : prm.AddRange({"@KEIZOKU_INIT_FL", .KeizokuInitFl})
            If .blnNotKensyu Then w.Append(" AND D11.KENSYU_DATA_NO = 0")
        End With
        ' Master tables are LEFT JOINed so a slip whose customer, staff or office code has no
        ' master row still loads, with the H_ name read as "" by S.
        Dim sqlHd As String = "SELECT D11.*, M32.TOKSK_RM AS H_TOKSK_RM, M29.TAN_RM AS H_TAN_RM, M20.JIGYOU_RM AS H_JIGYOU_RM, INP.TAN_RM AS H_INPMAN_RM, D53.KENSYU_NO AS H_KENSYU_NO, D57.SEIBIURI_NO AS H_SEIBIURI_NO" &
            " FROM D11_URI_HD AS D11" &
            " LEFT JOIN M32_TOKSK AS M32 ON M32.KAISYA_CD = D11.KAISYA_CD AND M32.TOKSK_CD = D11.TOKSK_CD" &
            " LEFT JOIN M29_TANTO AS M29 ON M29.KAISYA_CD = D11.KAISYA_CD AND M29.TAN_CD = D11.TAN_CD" &
            " LEFT JOIN M20_JIGYOUSYO AS M20 ON M20.KAISYA_CD = D11.KAISYA_CD AND M20.JIGYOU_CD = D11.JIGYOU_CD" &
            " LEFT JOIN M29_TANTO AS INP ON INP.KAISYA_CD = D11.KAISYA_CD AND INP.TAN_CD = D11.INPMAN" &
            " LEFT JOIN D53_KENSYU_HD AS D53 ON D53.KAISYA_CD = D11.KAISYA_CD AND D53.KENSYU_DATA_NO = D11.KENSYU_DATA_NO AND D11.KENSYU_DATA_NO <> 0" &
            " LEFT JOIN D57_SEIBIURI_HD AS D57 ON D57.KAISYA_CD = D11.KAISYA_CD AND D57.SEIBIURI_DATA_NO = D11.SEIBIURI_DATA_NO AND D11.SEIBIURI_DATA_NO <> 0" &
            w.ToString & " ORDER BY " & If(Trim(m_Joken.OrderBy) <> "", m_Joken.OrderBy & ", ", "") & "D11.DATA_NO"
        ' The inner join to D11 reuses the header WHERE, so body rows belong to exactly the
        ' headers returned; ordering by DATA_NO, MEI_SEQ and GYO_SYU_FL is what lets the nesting
        ' loop attach a base-charge row to the line just before it.
        Dim sqlBd As String = "SELECT D12.*, C06.DENKU_RM AS B_DENKU_RM, M62.HIN_SYU_RM AS B_HIN_SYU_RM, M62.HIN_SYU_BNR AS B_HIN_SYU_BNR, M50.SOUKO_RM AS B_SOUKO_RM, M42.SIRSK_RM AS B_SIRSK_RM, M01.KAZEI_RM AS B_KAZEI_RM" &
            " FROM D12_URI_BD AS D12 INNER JOIN D11_URI_HD AS D11 ON D11.KAISYA_CD = D12.KAISYA_CD AND D11.DATA_NO = D12.DATA_NO" &
            " LEFT JOIN C06_DENKU AS C06 ON C06.KAISYA_CD = D12.KAISYA_CD AND C06.DENKU_CD = D12.DENKU_CD" &
            " LEFT JOIN M62_HIN_SYU AS M62 ON M62.KAISYA_CD = D12.KAISYA_CD AND M62.HIN_SYU_CD = D12.HIN_SYU_CD" &
            " LEFT JOIN M50_SOUKO AS M50 ON M50.KAISYA_CD = D12.KAISYA_CD AND M50.SOUKO_CD = D12.SOUKO_CD" &
            " LEFT JOIN M42_SIRSK AS M42 ON M42.KAISYA_CD = D12.KAISYA_CD AND M42.SIRSK_CD = D12.SIRSK_CD" &
            " LEFT JOIN M01_KAZEI_HD AS M01 ON M01.KAZEI = D12.KAZEI_CD" &
            w.ToString & " ORDER BY D12.DATA_NO, D12.MEI_SEQ, D12.GYO_SYU_FL"
        Try
            PO_ErrMsg = ""
            ' The list is cleared before any query, so on failure the caller gets an empty list
            ' rather than stale entries.
            If PO_DataList Is Nothing Then PO_DataList = New List(Of gtypUriHd)
            PO_DataList.Clear()
            Dim dsHd As New DataSet, dsBd As New DataSet
            Dim rc As Com01Def.Com01Err = m_Com01.ExecuteAdapterPrm(sqlHd, dsHd, prm.ToArray)
            ' Inv on the header query means no matching slip and is returned as is; the body query
            ' runs only after headers were found and when headers-only was not asked for.
            If rc = Com01Def.Com01Err.Inv Then Return Com01Def.Com01Err.Inv
            If rc = Com01Def.Com01Err.Ok AndAlso Not PI_GetHdOnly Then rc = m_Com01.ExecuteAdapterPrm(sqlBd, dsBd, prm.ToArray)
            ' Any code other than Ok or Inv, from either query, becomes -255 with the connection's
            ' error text.
            If rc <> Com01Def.Com01Err.Ok AndAlso rc <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "売上データの読み込みに失敗しました。" & vbCrLf & m_Com01.ErrorMessage
                Return -255
            End If
            ' Maps DATA_NO to its position in PO_DataList so each body row finds its header
            ' without a search.
            Dim idx As New Dictionary(Of Integer, Integer)
            For Each r As DataRow In dsHd.Tables(0).Rows
                Dim hd As gtypUriHd = Nothing
                SetToStructHd(r, hd)
                idx(hd.DATA_NO) = PO_DataList.Count
                PO_DataList.Add(hd)
            Next
            ' A body query that found nothing (Inv) still counts as success: headers come back
            ' with empty Bd lists.
            If PI_GetHdOnly OrElse rc = Com01Def.Com01Err.Inv Then Return 0
            For Each r As DataRow In dsBd.Tables(0).Rows
                ' The header is copied out of the list because it is a structure; it is written
                ' back at the end of each pass.
                Dim hd As gtypUriHd = PO_DataList(idx(CInt(r("DATA_NO"))))
                ' A base-charge row joins the previous normal line; if it arrives before any
                ' normal line of its slip, it is loaded as a normal line instead.
                If CInt(r("GYO_SYU_FL")) = genmGyoSyuFl.KihonLine AndAlso hd.Bd.Count > 0 Then
                    ' The line is a structure copy, so KihonLine is filled on the copy and the
                    ' copy is stored back at the same index.
                    Dim bd As gtypUriBd = hd.Bd(hd.Bd.Count - 1)
                    SetToStructBd2(r, bd.KihonLine)
                    hd.Bd(hd.Bd.Count - 1) = bd
                Else
                    Dim bd As gtypUriBd = Nothing
                    SetToStructBd(r, bd)
                    ' Tracks the highest MEI_SEQ so later numbering can start above it.
                    If hd.Max_MEI_SEQ < bd.MEI_SEQ Then hd.Max_MEI_SEQ = bd.MEI_SEQ
                    hd.Bd.Add(bd)
                End If
                ' Additions to Bd are already visible through the shared list, but Max_MEI_SEQ
                ' lives in the copied header, so the header has to be stored back after every row.
                PO_DataList(idx(hd.DATA_NO)) = hd
            Next
            Return 0
        Catch ex As Exception
            ' The message also names the method whose Catch ran, through ErrText.
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' A missing column or a DBNull gives "", and trailing blanks are cut so padded stored values
    ''' compare equal to unpadded codes.
    ''' </summary>
    Private Shared Function S(ByVal PI_Row As DataRow, ByVal PI_Col As String) As String
        Return If(PI_Row.Table.Columns.Contains(PI_Col) AndAlso Not IsDBNull(PI_Row(PI_Col)), CStr(PI_Row(PI_Col)).TrimEnd, "")
    End Function

    ''' <summary>
    ''' A missing column or DBNull gives 0; callers convert with CInt, which rounds a fractional
    ''' value to the nearest whole number, or with CType to an enum.
    ''' </summary>
    Private Shared Function N(ByVal PI_Row As DataRow, ByVal PI_Col As String) As Decimal
        Return If(PI_Row.Table.Columns.Contains(PI_Col) AndAlso Not IsDBNull(PI_Row(PI_Col)), CDec(PI_Row(PI_Col)), 0D)
    End Function

    ''' <summary>
    ''' Initialize runs first so fields with no column keep their defaults; the H_ columns come from
    ''' the joins in the header query, and KousinSiji is set to Skip so an untouched slip is not
    ''' marked changed.
    ''' </summary>
    Private Sub SetToStructHd(ByVal r As DataRow, ByRef PO_Hd As gtypUriHd)
        PO_Hd.Initialize()
        With PO_Hd
            .KAISYA_CD = S(r, "KAISYA_CD") : .DATA_NO = CInt(N(r, "DATA_NO")) : .DEN_NO = CInt(N(r, "DEN_NO"))
            .DEN_YMD = S(r, "DEN_YMD") : .HAIT_YMD = S(r, "HAIT_YMD") : .HAIT_TIME = S(r, "HAIT_TIME") : .START_YMD = S(r, "START_YMD")
            .SETL_YMD = S(r, "SETL_YMD") : .MON_SIMYMD = S(r, "MON_SIMYMD") : .SIME_YMD = S(r, "SIME_YMD") : .SIME_YMD_INIT = S(r, "SIME_YMD_INIT")
            .SIME_TYPE = CType(N(r, "SIME_TYPE"), genmSimeType) : .KESSAN_SETL_YMD = S(r, "KESSAN_SETL_YMD") : .ARAI_KESSAN_SETL_YMD = S(r, "ARAI_KESSAN_SETL_YMD")
            .TOKSK_CD = S(r, "TOKSK_CD") : .TOKSK_NM1 = S(r, "TOKSK_NM1") : .TOKSK_NM2 = S(r, "TOKSK_NM2") : .TOKSK_RM = S(r, "H_TOKSK_RM") : .SEQSK_CD = S(r, "SEQSK_CD")
            .GENBA_CD = S(r, "GENBA_CD") : .GENBA_NM1 = S(r, "GENBA_NM1") : .GENBA_NM2 = S(r, "GENBA_NM2") : .KENMEI = S(r, "KENMEI")
            .POST_NO = S(r, "POST_NO") : .ADR1 = S(r, "ADR1") : .ADR2 = S(r, "ADR2") : .TELNO = S(r, "TELNO") : .TOKSK_TNO = S(r, "TOKSK_TNO") : .GOTANTOU = S(r, "GOTANTOU")
            .TAN_CD = S(r, "TAN_CD") : .TAN_RM = S(r, "H_TAN_RM") : .BUKA_CD = S(r, "BUKA_CD") : .JIGYOU_CD = S(r, "JIGYOU_CD") : .JIGYOU_RM = S(r, "H_JIGYOU_RM")
            .GENKAKE_FL = CType(N(r, "GENKAKE_FL"), genmGenKakeFl) : .TAX_PROC_FL = CType(N(r, "TAX_PROC_FL"), genmTaxProcFl) : .KEIJO_FL = CType(N(r, "KEIJO_FL"), genmKeijoFl)
            .KEIZOKU_FL = CInt(N(r, "KEIZOKU_FL")) : .KEIZOKU_INIT_FL = CInt(N(r, "KEIZOKU_INIT_FL")) : .TOKSK_KESSAN_FL = CInt(N(r, "TOKSK_KESSAN_FL"))
            .JDATA_NO = CInt(N(r, "JDATA_NO")) : .JYU_NO = S(r, "JYU_NO") : .HDATA_NO = CInt(N(r, "HDATA_NO")) : .MDATA_NO = CInt(N(r, "MDATA_NO"))
            .KENSYU_DATA_NO = CInt(N(r, "KENSYU_DATA_NO")) : .SEIBIURI_DATA_NO = CInt(N(r, "SEIBIURI_DATA_NO")) : .IMPORT_FL = CInt(N(r, "IMPORT_FL")) : .TENSO_FL = CInt(N(r, "TENSO_FL")) : .DEN_FL = CInt(N(r, "DEN_FL"))
            .TEKI_CD = S(r, "TEKI_CD") : .TEKI_NM = S(r, "TEKI_NM") : .MEMO = S(r, "MEMO") : .HENK_YMD = S(r, "HENK_YMD")
            .MNT_YMD = S(r, "MNT_YMD") : .CHG_YMD = S(r, "CHG_YMD") : .INPMAN = S(r, "INPMAN") : .INPMAN_RM = S(r, "H_INPMAN_RM") : .CNTER = CInt(N(r, "CNTER"))
            .D53_KENSYU_NO = CInt(N(r, "H_KENSYU_NO")) : .D57_SEIBIURI_NO = CInt(N(r, "H_SEIBIURI_NO"))
            .KousinSiji = enmKouSiji.Skip
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as the header: defaults first, then D12 columns and the B_ names from the body
    ''' query's joins, with CNTER taken from the row.
    ''' </summary>
    Private Sub SetToStructBd(ByVal r As DataRow, ByRef PO_Bd As gtypUriBd)
        PO_Bd.Initialize()
        With PO_Bd
            .MEI_SEQ = CInt(N(r, "MEI_SEQ")) : .LINE_NO = CInt(N(r, "LINE_NO")) : .DENKU_CD = S(r, "DENKU_CD")
            .JDATA_NO = CInt(N(r, "JDATA_NO")) : .JYU_NO = S(r, "JYU_NO") : .JMEI_SEQ = CInt(N(r, "JMEI_SEQ")) : .JLINE_NO = CInt(N(r, "JLINE_NO"))
            .SYUKKA_DATA_NO = CInt(N(r, "SYUKKA_DATA_NO")) : .HENK_DATA_NO = CInt(N(r, "HENK_DATA_NO")) : .KENSYU_DATA_NO = CInt(N(r, "KENSYU_DATA_NO")) : .KENSYU_MEI_SEQ = CInt(N(r, "KENSYU_MEI_SEQ"))
            .SEIBIURI_DATA_NO = CInt(N(r, "SEIBIURI_DATA_NO")) : .SEIBIURI_MEI_SEQ = CInt(N(r, "SEIBIURI_MEI_SEQ"))
            .SOUKO_CD = S(r, "SOUKO_CD") : .SIRSK_CD = S(r, "SIRSK_CD") : .HIN_CD = S(r, "HIN_CD") : .HIN_NM1 = S(r, "HIN_NM1") : .KIKAKU = S(r, "KIKAKU")
            .HIN_SYU_CD = S(r, "HIN_SYU_CD") : .KAZEI_CD = S(r, "KAZEI_CD") : .ZEIRIT = CInt(N(r, "ZEIRIT")) : .SUR = N(r, "SUR") : .TANI_NM = S(r, "TANI_NM")
            .TANKA = N(r, "TANKA") : .KIN = N(r, "KIN") : .GENTANKA = N(r, "GENTANKA") : .GENKA = N(r, "GENKA") : .ZEIOFF = N(r, "ZEIOFF") : .ZEI = N(r, "ZEI") : .IKKATUZEI = N(r, "IKKATUZEI")
            .TUKISU = N(r, "TUKISU") : .NISSU = N(r, "NISSU") : .KIKAN_FROM = S(r, "KIKAN_FROM") : .KIKAN_TO = S(r, "KIKAN_TO")
            .HOSYO_NISSU = N(r, "HOSYO_NISSU") : .HOSYO_TEKIYOU_NISSU = N(r, "HOSYO_TEKIYOU_NISSU") : .IDLE_NISSU = N(r, "IDLE_NISSU") : .IDLE_NOBE_NISSU = N(r, "IDLE_NOBE_NISSU") : .KADOU_NISSU = N(r, "KADOU_NISSU")
            .HAIT_KBN = S(r, "HAIT_KBN") : .KEIZOKU_FL = CInt(N(r, "KEIZOKU_FL")) : .SEIBI_FL = CInt(N(r, "SEIBI_FL")) : .BIKOU = S(r, "BIKOU") : .CHECK_MK = CInt(N(r, "CHECK_MK"))
            .MNT_YMD = S(r, "MNT_YMD") : .CHG_YMD = S(r, "CHG_YMD") : .INPMAN = S(r, "INPMAN") : .CNTER = CInt(N(r, "CNTER"))
            .DENKU_RM = S(r, "B_DENKU_RM") : .HIN_SYU_RM = S(r, "B_HIN_SYU_RM") : .HIN_SYU_BNR = CType(N(r, "B_HIN_SYU_BNR"), genmHinSyuBnr) : .SOUKO_RM = S(r, "B_SOUKO_RM") : .SIRSK_RM = S(r, "B_SIRSK_RM") : .KAZEI_RM = S(r, "B_KAZEI_RM")
        End With
    End Sub

    ''' <summary>
    ''' Marks the base line as present so Write will store it again; only amount, tax and counter
    ''' columns are kept, as the rest repeats the normal line.
    ''' </summary>
    Private Sub SetToStructBd2(ByVal r As DataRow, ByRef PO_Bd2 As gtypUriBd2)
        PO_Bd2.Initialize()
        With PO_Bd2
            .ExistLine = True : .KAZEI_CD = S(r, "KAZEI_CD") : .KAZEI_RM = S(r, "B_KAZEI_RM") : .ZEIRIT = CInt(N(r, "ZEIRIT"))
            .TANKA = N(r, "TANKA") : .KIN = N(r, "KIN") : .GENTANKA = N(r, "GENTANKA") : .GENKA = N(r, "GENKA") : .ZEIOFF = N(r, "ZEIOFF") : .ZEI = N(r, "ZEI") : .IKKATUZEI = N(r, "IKKATUZEI")
            .CNTER = CInt(N(r, "CNTER"))
        End With
    End Sub
#End Region

#Region "伝票税・回収予定"
    ''' <summary>
    ''' 伝票単位の消費税: 税率毎に集計した一括税と行税の差(端数)を同じ課税・税率の先頭行へ寄せ、
    ''' 伝票外税は消費税行(LINE_NO＝gunyTAX_LAST_LINE_NO～)を追加・更新し、要らなくなった旧消費税行は削除にする。
    ''' PI_ZeiCyoseiAri＝True の時は PI_TotalByZeirit の一括税(画面で調整済み)をそのまま使う。
    ''' </summary>
    Public Function SetBdList_DenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl, ByVal PI_TaxHsuFl As genmTaxHsuFl, ByVal PI_GenKakeFl As genmGenKakeFl,
                                        ByVal PI_ZeiCyoseiAri As Boolean, ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit), ByRef PO_Hd As gtypUriHd,
                                        Optional ByRef PO_Hd_old As gtypUriHd = Nothing, Optional ByRef PO_ErrMsg As String = "") As Integer
        ' The steps run in this order: find the highest MEI_SEQ, set old tax lines aside, number
        ' new lines, total by tax key, push rounding onto one line per key, rebuild tax lines,
        ' then mark leftovers for deletion.
        Try
            PO_ErrMsg = ""
            Dim maxSeq As Integer = 0
            Dim oldTax As New List(Of gtypUriBd)
            ' Reads the saved slip when PO_Hd_old carries one, otherwise PO_Hd; an omitted
            ' structure argument is a zero-filled instance with DATA_NO 0, so the fallback
            ' applies. Reading the old body keeps numbers of lines deleted on screen from being
            ' handed out again.
            For Each b As gtypUriBd In If(PO_Hd_old.DATA_NO <> 0 AndAlso PO_Hd_old.Bd IsNot Nothing, PO_Hd_old.Bd, PO_Hd.Bd)
                maxSeq = Math.Max(maxSeq, b.MEI_SEQ)
                If b.LINE_NO >= gunyTAX_LAST_LINE_NO AndAlso b.KousinSiji <> enmKouSiji.Del Then oldTax.Add(b)
            Next
            '消費税行は作り直すので、明細から外す
            PO_Hd.Bd.RemoveAll(Function(b) b.LINE_NO >= gunyTAX_LAST_LINE_NO)
            For Each b As gtypUriBd In PO_Hd.Bd
                maxSeq = Math.Max(maxSeq, b.MEI_SEQ)
            Next
            ' Example: with maxSeq 5 and two new lines having MEI_SEQ 0, they get 6 and 7; lines
            ' marked DelChk keep 0 and are never written.
            For i As Integer = 0 To PO_Hd.Bd.Count - 1
                If PO_Hd.Bd(i).MEI_SEQ = 0 AndAlso Not PO_Hd.Bd(i).DelChk Then
                    Dim b As gtypUriBd = PO_Hd.Bd(i)
                    maxSeq += 1
                    b.MEI_SEQ = maxSeq
                    PO_Hd.Bd(i) = b
                End If
            Next
            ' Without on-screen adjusted totals, the totals are rebuilt from live lines with
            ' base-charge amounts added to their line; the last argument to FK22_CalcDenpyoZei
            ' says whether the totals came from the screen.
            If Not PI_ZeiCyoseiAri OrElse PI_TotalByZeirit Is Nothing Then
                PI_TotalByZeirit = New List(Of gtypTotalByZeirit)
                For Each b As gtypUriBd In PO_Hd.Bd
                    If Not b.DelChk AndAlso b.KousinSiji <> enmKouSiji.Del Then
                        FK22_AddToTotalByZeirit(PI_TotalByZeirit, b.KAZEI_CD, b.KAZEI_RM, b.ZEIRIT, b.KIN + b.KihonLine.KIN, b.ZEIOFF + b.KihonLine.ZEIOFF, b.ZEI + b.KihonLine.ZEI)
                    End If
                Next
                FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, False)
            Else
                FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, True)
            End If
            If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse PI_TaxProcFl = genmTaxProcFl.DenUti Then
                For Each t As gtypTotalByZeirit In PI_TotalByZeirit
                    ' Only the first live line with the same KAZEI_CD and ZEIRIT takes the
                    ' difference; when no such line exists the difference is not placed anywhere.
                    Dim j As Integer = PO_Hd.Bd.FindIndex(Function(b) Not b.DelChk AndAlso b.KousinSiji <> enmKouSiji.Del AndAlso b.KAZEI_CD = t.KAZEI_CD AndAlso b.ZEIRIT = t.ZEIRIT)
                    If j < 0 Then Continue For
                    Dim b2 As gtypUriBd = PO_Hd.Bd(j)
                    ' Under DenUti the difference moves from ZEIOFF into ZEI, so their sum stays
                    ' the same: with a difference of 1, ZEIOFF 1100 and ZEI 100 become 1099 and
                    ' 101.
                    If PI_TaxProcFl = genmTaxProcFl.DenUti Then
                        b2.ZEIOFF -= t.HasuuZei
                        b2.IKKATUZEI = t.IKKATUZEI
                    End If
                    ' Example from the summary's rule: if line taxes in a group sum to 99 and the
                    ' bulk tax is 100, a difference of 1 lands here so line taxes add up to the
                    ' bulk tax.
                    b2.ZEI += t.HasuuZei
                    ' An untouched line becomes Upd; a line already marked Add keeps Add.
                    If b2.KousinSiji = enmKouSiji.Skip Then b2.KousinSiji = enmKouSiji.Upd
                    PO_Hd.Bd(j) = b2
                Next
            End If
            ' Tax lines are numbered from gunyTAX_LAST_LINE_NO upward in KAZEI_CD then ZEIRIT
            ' order, so the same set of rates gets the same line numbers on every save.
            Dim lineNo As Integer = gunyTAX_LAST_LINE_NO
            If PI_TaxProcFl = genmTaxProcFl.DenSoto Then
                For Each t As gtypTotalByZeirit In PI_TotalByZeirit.OrderBy(Function(x) x.KAZEI_CD).ThenBy(Function(x) x.ZEIRIT)
                    ' A zero rate produces no tax line.
                    If t.ZEIRIT = 0 Then Continue For
                    ' An old tax line with the same key is reused, keeping its MEI_SEQ; removing
                    ' it from oldTax stops a second group from claiming it and stops the deletion
                    ' loop from deleting it.
                    Dim k As Integer = oldTax.FindIndex(Function(b) b.KAZEI_CD = t.KAZEI_CD AndAlso b.ZEIRIT = t.ZEIRIT)
                    Dim b3 As gtypUriBd
                    If k >= 0 Then
                        b3 = oldTax(k) : oldTax.RemoveAt(k) : b3.KousinSiji = enmKouSiji.Upd
                    Else
                        ' A rate with no old tax line gets a new line numbered above every MEI_SEQ
                        ' used so far.
                        b3 = New gtypUriBd : b3.Initialize() : maxSeq += 1 : b3.MEI_SEQ = maxSeq : b3.KousinSiji = enmKouSiji.Add
                    End If
                    b3.LINE_NO = lineNo : lineNo += 1
                    ' The code chosen depends only on whether the slip is cash
                    ' (genmGenKakeFl.Cash) or not.
                    b3.DENKU_CD = If(PI_GenKakeFl = genmGenKakeFl.Cash, "975", "965")
                    b3.HIN_CD = gunyZEI_CD : b3.HIN_NM1 = "消費税" : b3.HIN_SYU_CD = ""
                    b3.KAZEI_CD = t.KAZEI_CD : b3.KAZEI_RM = t.KAZEI_RM : b3.ZEIRIT = CInt(t.ZEIRIT)
                    ' KIN and IKKATUZEI hold the bulk tax while ZEIOFF and ZEI are 0, so
                    ' InsertHd's total counts this line through IKKATUZEI only.
                    b3.KIN = t.IKKATUZEI : b3.IKKATUZEI = t.IKKATUZEI : b3.ZEIOFF = 0 : b3.ZEI = 0
                    b3.INPMAN = gstrInpMan
                    PO_Hd.Bd.Add(b3)
                Next
            End If
            ' Leftover old tax lines are those whose key no longer has tax, or every old tax line
            ' when the mode is not DenSoto; they are appended as Del, which Write skips, so they
            ' vanish on reinsert.
            For Each b As gtypUriBd In oldTax
                Dim d As gtypUriBd = b
                d.KousinSiji = enmKouSiji.Del
                PO_Hd.Bd.Add(d)
            Next
            ' Covers every number assigned above, including new tax lines.
            PO_Hd.Max_MEI_SEQ = maxSeq
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    ''' <summary>都度締めの回収予定用に、伝票の税込合計と回収方法を設定する。0:成功 負数:失敗</summary>
    Public Function SetHd_KaisyuKin(ByVal PI_KaisyuCd As String, ByRef PO_Hd As gtypUriHd, ByRef PO_ErrMsg As String) As Integer
        ' Example: a line with ZEIOFF 1000 and ZEI 100 plus a base line with 500 and 50 adds 1650;
        ' lines marked deleted and slip tax lines add nothing.
        Try
            PO_ErrMsg = ""
            Dim kin As Decimal = 0
            For Each b As gtypUriBd In PO_Hd.Bd
                '伝票の消費税は端数調整後の行税の合計と同じなので、消費税行は数えない
                If b.DelChk OrElse b.KousinSiji = enmKouSiji.Del OrElse b.LINE_NO >= gunyTAX_LAST_LINE_NO Then Continue For
                kin += b.ZEIOFF + b.ZEI + b.KihonLine.ZEIOFF + b.KihonLine.ZEI
            Next
            Dim lst As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
            ' The total is passed to the lookup along with the method code, and the first record
            ' returned is used; a failed lookup returns -255 with its own message.
            If New CLS_M23_Kaisyu(m_Com01).GetKaisyu(lst, PO_ErrMsg, PI_KaisyuCd, kin) < 0 Then Return -255
            If lst.Count = 0 Then
                PO_ErrMsg = "回収方法マスタ[" & PI_KaisyuCd & "]が登録されていません。"
                ' An empty result is its own code (-1), so callers can tell a missing master row
                ' from a database failure.
                Return -1
            End If
            PO_Hd.KaisyuMstRec = lst(0)
            PO_Hd.GokeiKin_for_KaisyuYoteiData = kin
            PO_Hd.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        End Try
    End Function

    ''' <summary>回収予定(R13_KAISYU_YOTEI)を回収方法の配分で作り直す。PI_DataNo＝0 は請求先・締日単位。</summary>
    Public Function InsertKaisyuYoteiDataToDB(ByVal PI_KaisyaCd As String, ByVal PI_SeqskCd As String, ByVal PI_SimeYmd As String, ByVal PI_Kin As Decimal,
                                              ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                              ByRef PO_ErrMsg As String, Optional ByVal PI_DataNo As Integer = 0, Optional ByVal PI_SeiqZan As Decimal = 0) As Integer
        Dim tran As Boolean = False
        Try
            PO_ErrMsg = ""
            ' Slashes are removed before Com06_DDto99, so yyyy/mm/dd and digit-only dates give the
            ' same value.
            Dim sime As String = Com06_DDto99(Replace(PI_SimeYmd, "/", ""))
            Dim yotei As New List(Of Object())
            Dim rest As Decimal = PI_Kin
            With PI_KaisyuMstRec
                Dim kin2 As Decimal = 0
                ' Over split example: with KIJUN_KIN 100000 and PI_Kin 150000, 50000 goes to the
                ' second method and 100000 to the first; at or below KIJUN_KIN everything goes to
                ' the first.
                If .HAIBUN_HOU_FL = genmHaibunHouFl.Over AndAlso .KIJUN_KIN <> 0 AndAlso PI_Kin > .KIJUN_KIN Then kin2 = PI_Kin - .KIJUN_KIN
                ' Ritu split example: HAIBUN_RITU 30 and PI_Kin 1000 give 300 to the second method
                ' and 700 to the first, rounded by COM07_RoundDecimal to whole amounts.
                If .HAIBUN_HOU_FL = genmHaibunHouFl.Ritu AndAlso .HAIBUN_RITU > 0 Then kin2 = CDec(COM07_RoundDecimal(PI_Kin * .HAIBUN_RITU / 100, 0, Com07_RoundKbn.UpDown, False))
                ' Each element holds collection type, months to add, collection day and amount;
                ' the second method's share is listed first, the first method gets what remains.
                For Each p As Object() In {New Object() {.KAISYU_SYU_FL_2, .KAISYU_MON_2, .KAISYU_DAY_2, kin2}, New Object() {.KAISYU_SYU_FL_1, .KAISYU_MON_1, .KAISYU_DAY_1, PI_Kin - kin2}}
                    ' A zero share produces no row, so an unsplit total yields one row.
                    If CDec(p(3)) = 0 Then Continue For
                    Dim ymd As String = ""
                    ' Any date failure stops before the transaction begins, so the stored schedule
                    ' is left as it was.
                    If FK01_CalcYoteiYmd(sime, CInt(p(1)), CInt(p(2)), ymd) <> 0 Then
                        PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & "(請求先コード[" & PI_SeqskCd & "]　締日[" & PI_SimeYmd & "]　回収加算月[" & p(1) & "]　回収日[" & p(2) & "])"
                        Return -255
                    End If
                    yotei.Add({Com06_DDto99(ymd), CInt(p(0)), CDec(p(3))})
                Next
            End With
            ' Write passes False, so the rows are written in Write's transaction and commit or
            ' roll back with the slip.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Return -255
                tran = True
            End If
            ' DATA_NO 0 replaces the per-customer, per-closing-date schedule; a nonzero DATA_NO
            ' replaces the rows of that one slip. All four parameters are supplied either way.
            If Run(If(PI_DataNo = 0, "DELETE FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @KAISYA_CD AND SEQSK_CD = @SEQSK_CD AND SIME_YMD = @SIME_YMD AND DATA_NO = 0",
                   "DELETE FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO"), PO_ErrMsg,
                   "@KAISYA_CD", PI_KaisyaCd, "@SEQSK_CD", PI_SeqskCd, "@SIME_YMD", sime, "@DATA_NO", PI_DataNo) < 0 Then Return -255
            For Each y As Object() In yotei
                ' SEIQ_ZAN is the same value on every row written.
                If Run("INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, DATA_NO, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN, SEIQ_ZAN) VALUES (@KAISYA_CD, @SEQSK_CD, @SIME_YMD, @DATA_NO, @KAISYU_YMD, @KAISYU_SYU_FL, @KAISYU_KIN, @SEIQ_ZAN)",
                       PO_ErrMsg, "@KAISYA_CD", PI_KaisyaCd, "@SEQSK_CD", PI_SeqskCd, "@SIME_YMD", sime, "@DATA_NO", PI_DataNo, "@KAISYU_YMD", y(0), "@KAISYU_SYU_FL", y(1), "@KAISYU_KIN", y(2), "@SEIQ_ZAN", PI_SeiqZan) < 0 Then Return -255
            Next
            ' Clearing the flag stops Finally from rolling back a committed transaction.
            If tran Then m_Com01.Commit() : tran = False
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        Finally
            ' Any early return or exception after BeginTrans ends here, undoing the delete as
            ' well.
            If tran Then m_Com01.RollBack()
        End Try
    End Function
#End Region

#Region "追加・更新・削除"
    ''' <summary>伝票を1件追加する（データNo・伝票Noを採番）。-150/-100:排他 負数:エラー</summary>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String,
                                    Optional ByVal PI_ChkInpYmd As Boolean = True, Optional ByVal PI_ChkToksk As Boolean = True, Optional ByVal PI_KaisyuKin As Decimal = 0D, Optional ByVal PI_MakeKaisyuYotei As Boolean = True) As Integer
        PO_ErrMsg = "" : PO_SaiWrnMsg = ""
        ' Bulk tax slips must go through InsertOneDenpyo_IkkatuZei, which forces the reserved
        ' DEN_NO.
        If PI_HdStruct.DEN_NO = C_IKKATU_DEN_NO Then
            PO_ErrMsg = "請求時一括消費税伝票の追加処理をこの関数で行うことはできません。" & vbCrLf & "InsertOneDenpyo_IkkatuZei関数の方を利用してください。"
            Return -255
        End If
        ' A nonzero PI_KaisyuKin overrides the total set by SetHd_KaisyuKin; 0 keeps the existing
        ' one.
        If PI_KaisyuKin <> 0 Then PI_HdStruct.GokeiKin_for_KaisyuYoteiData = PI_KaisyuKin
        If Not PI_MakeKaisyuYotei Then PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.None
        Return Write(enmKouSiji.Add, PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, PO_SaiWrnMsg, PI_ChkInpYmd, PI_ChkToksk)
    End Function

    ''' <summary>請求時一括消費税伝票(伝票No＝999999999)を1件追加する</summary>
    Public Function InsertOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String,
                                              Optional ByVal PI_ChkInpYmd As Boolean = True) As Integer
        PO_ErrMsg = "" : PO_SaiWrnMsg = ""
        ' Setting DEN_NO before Write makes Write keep it instead of numbering; the customer
        ' counter check is turned off.
        PI_HdStruct.DEN_NO = C_IKKATU_DEN_NO
        Return Write(enmKouSiji.Add, PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, PO_SaiWrnMsg, PI_ChkInpYmd, False)
    End Function

    ''' <summary>決算処理の振替伝票を呼出し元のトランザクション内で追加する</summary>
    Public Function InsertOneDenpyo_Kessan(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        PO_ErrMsg = "" : PO_SaiWrnMsg = ""
        ' PI_CanCommit False means nothing is committed or rolled back here; on a nonzero return
        ' the caller must roll back its own transaction. Date window and customer checks are
        ' skipped.
        Return Write(enmKouSiji.Add, PI_HdStruct, PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, False, False)
    End Function

    ''' <summary>出荷から作る売上伝票を1件追加する</summary>
    Public Function InsertOneDenpyo_Syukka(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Uses InsertOneDenpyo's defaults: date window and customer checks on, collection schedule
        ' as set on the structure.
        Return InsertOneDenpyo(PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, PO_SaiWrnMsg)
    End Function

    ''' <summary>伝票を1件更新する（明細は KousinSiji＝Del 以外で置き換える）。PI_OldSimeYmd は更新前の締日（回収予定の削除用）</summary>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByVal PI_OldKeijoFl As Integer, ByVal PI_OldSimeYmd As String,
                                    ByRef PO_ErrMsg As String, Optional ByVal PI_ChkInpYmd As Boolean = True, Optional ByVal PI_ChkToksk As Boolean = True, Optional ByVal PI_MakeKaisyuYotei As Boolean = True) As Integer
        PO_ErrMsg = ""
        If PI_HdStruct.DEN_NO = C_IKKATU_DEN_NO Then
            PO_ErrMsg = "請求時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbCrLf & "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。"
            Return -255
        End If
        ' Turns off the rebuild, but the slip's R13 rows are still removed by Write's update path.
        If Not PI_MakeKaisyuYotei Then PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.None
        Return Write(enmKouSiji.Upd, PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, "", PI_ChkInpYmd, PI_ChkToksk)
    End Function

    ''' <summary>
    ''' Counterpart of UpdateOneDenpyo for the bulk tax slip: no DEN_NO guard and no customer check;
    ''' Write never changes DEN_NO on update, so the structure must already carry it.
    ''' </summary>
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_ChkInpYmd As Boolean = True) As Integer
        PO_ErrMsg = ""
        Return Write(enmKouSiji.Upd, PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, "", PI_ChkInpYmd, False)
    End Function

    ''' <summary>伝票を1件削除する（更新カウンタが違えば -150）</summary>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_ChkInpYmd As Boolean = True, Optional ByVal PI_ChkToksk As Boolean = True) As Integer
        PO_ErrMsg = ""
        If PI_HdStruct.DEN_NO = C_IKKATU_DEN_NO Then
            PO_ErrMsg = "請求時一括消費税伝票の削除処理をこの関数で行うことはできません。" & vbCrLf & "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。"
            Return -255
        End If
        Return Write(enmKouSiji.Del, PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, "", PI_ChkInpYmd, PI_ChkToksk)
    End Function

    ''' <summary>
    ''' Counterpart of DeleteOneDenpyo for the bulk tax slip, without the DEN_NO guard or the
    ''' customer check.
    ''' </summary>
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_ChkInpYmd As Boolean = True) As Integer
        PO_ErrMsg = ""
        Return Write(enmKouSiji.Del, PI_HdStruct, PI_MntYmd, PI_CanCommit, PO_ErrMsg, "", PI_ChkInpYmd, False)
    End Function

    ''' <summary>決算処理の振替伝票をデータNoで呼出し元のトランザクション内で削除する</summary>
    Public Function DeleteOneDenpyo_Kessan(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim hd As gtypUriHd = Nothing
        ' Headers only are enough because Write removes body rows by DATA_NO, not from the loaded
        ' list.
        Dim r As Integer = GetOneDenpyo(PI_DataNo, hd, PO_ErrMsg, True)
        ' A slip that is already gone counts as success; other failures pass their code through.
        If r <> 0 Then Return If(r = Com01Err.Inv, 0, r)
        Return Write(enmKouSiji.Del, hd, PI_MntYmd, False, PO_ErrMsg, "", False, False)
    End Function

    ''' <summary>
    ''' Order: date window (not on delete), optional BeginTrans, numbering on add, customer counter
    ''' check, then for update or delete the header counter check, old-row log and removal of R12,
    ''' D12, D11 and R13 rows, then for add or update reinsertion of header, body, base rows, R12,
    ''' R13 and the new-row log, then commit. Any failure returns before Commit and Finally rolls
    ''' back only a transaction this call began.
    ''' </summary>
    Private Function Write(ByVal PI_Syori As enmKouSiji, ByRef PI_Hd As gtypUriHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                           ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String, ByVal PI_ChkInpYmd As Boolean, ByVal PI_ChkToksk As Boolean) As Integer
        Dim tran As Boolean = False
        Try
            If PI_ChkInpYmd AndAlso PI_Syori <> enmKouSiji.Del Then
                Dim ymd As String = Replace(PI_Hd.DEN_YMD, "/", "")
                ' Both sides are digit strings of equal length, so string order matches date
                ' order; a blank limit disables that side of the check.
                If Trim(gunyINP_MIN_YMD) <> "" AndAlso gunyINP_MIN_YMD > ymd Then
                    PO_ErrMsg = "売上日には、入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    Return -255
                End If
                If Trim(gunyINP_MAX_YMD) <> "" AndAlso ymd > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "売上日には、入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    Return -255
                End If
            End If
            ' Without PI_CanCommit no transaction is started, so the writes run in whatever
            ' transaction the caller holds.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Return -255
                tran = True
            End If
            Dim saiMax As Integer = 0
            ' New slips always get a DATA_NO from FK01_GetSaiban under C_DEN_BNR_CD; saiMax is
            ' kept for the range warning after commit.
            If PI_Syori = enmKouSiji.Add Then
                Dim hou As genmSaibanHou, dataNo, denNo, minNo As Integer
                If FK01_GetSaiban(True, C_DEN_BNR_CD, PI_Hd.DEN_YMD, hou, dataNo, denNo, PO_ErrMsg, minNo, saiMax) <> 0 Then Return -255
                PI_Hd.DATA_NO = dataNo
                ' DEN_NO is replaced unless the numbering method is genmSaibanHou.Nyuryoku or the
                ' slip is the bulk tax slip.
                If hou <> genmSaibanHou.Nyuryoku AndAlso PI_Hd.DEN_NO <> C_IKKATU_DEN_NO Then PI_Hd.DEN_NO = denNo
            End If
            If PI_ChkToksk AndAlso PI_Hd.M32_CNTER >= 0 AndAlso PI_Syori <> enmKouSiji.Del Then
                ' The update changes nothing but matches no row once another terminal has moved
                ' the customer's counter, which returns -100.
                Dim n As Integer = Run("UPDATE M32_TOKSK SET CNTER = CNTER WHERE KAISYA_CD = @KAISYA_CD AND TOKSK_CD = @TOKSK_CD AND CNTER = @CNTER", PO_ErrMsg,
                                       "@KAISYA_CD", gstrKaiCd, "@TOKSK_CD", PI_Hd.TOKSK_CD, "@CNTER", PI_Hd.M32_CNTER)
                If n < 0 Then Return -255
                If n = 0 Then PO_ErrMsg = "得意先[" & PI_Hd.TOKSK_CD & "]は他の端末で更新されています。" : Return -100
            End If
            If PI_Syori <> enmKouSiji.Add Then
                ' Raises the counter only when it still matches the loaded value; 0 rows means
                ' another terminal changed or removed the slip, returning -150.
                Dim n As Integer = Run("UPDATE D11_URI_HD SET CNTER = CNTER + 1, MNT_YMD = @MNT_YMD WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO" & If(PI_Hd.CNTER >= 0, " AND CNTER = @CNTER", ""),
                                       PO_ErrMsg, "@MNT_YMD", PI_MntYmd, "@KAISYA_CD", gstrKaiCd, "@DATA_NO", PI_Hd.DATA_NO, "@CNTER", PI_Hd.CNTER)
                If n < 0 Then Return -255
                If n = 0 Then PO_ErrMsg = "売上伝票No[" & PI_Hd.DEN_NO & "]は他の端末で更新または削除されています。" : Return -150
                ' Logged before deletion because WriteLog copies the rows as they are in the
                ' tables now.
                If gunyRIREKI_KBN = genmRirekiKbn.Yes AndAlso WriteLog(PI_Hd.DATA_NO, If(PI_Syori = enmKouSiji.Del, genmLogKbn.Delete, genmLogKbn.Update), PO_ErrMsg) < 0 Then Return -255
                '得意先請求累計の削除（この伝票の明細の伝区の分）
                If Run("DELETE FROM R12_SEIQ WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO AND DENKU_CD IN (SELECT DENKU_CD FROM D12_URI_BD WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO)", PO_ErrMsg,
                       "@KAISYA_CD", gstrKaiCd, "@DATA_NO", PI_Hd.DATA_NO) < 0 Then Return -255
                ' Runs after the R12 delete because that statement finds its DENKU_CD values
                ' through the D12 rows removed here.
                For Each t As String In {"D12_URI_BD", "D11_URI_HD"}
                    If Run("DELETE FROM " & t & " WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO", PO_ErrMsg, "@KAISYA_CD", gstrKaiCd, "@DATA_NO", PI_Hd.DATA_NO) < 0 Then Return -255
                Next
                ' On update and delete the slip's schedule rows are always removed; only a ReMake
                ' below writes them again.
                If Run("DELETE FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO", PO_ErrMsg, "@KAISYA_CD", gstrKaiCd, "@DATA_NO", PI_Hd.DATA_NO) < 0 Then Return -255
            End If
            If PI_Syori <> enmKouSiji.Del Then
                ' Example: a slip loaded with CNTER 3 was raised to 4 above and is reinserted with
                ' 4, so another screen still holding 3 fails its check; -1 becomes 0.
                PI_Hd.CNTER = If(PI_Syori = enmKouSiji.Add, 0, Math.Max(PI_Hd.CNTER, -1) + 1)
                If InsertHd(PI_Hd, PI_MntYmd, PO_ErrMsg) < 0 Then Return -255
                For Each b As gtypUriBd In PI_Hd.Bd
                    If b.DelChk OrElse b.KousinSiji = enmKouSiji.Del Then Continue For
                    ' Lines marked Skip, Add and Upd are all inserted, since the stored rows were
                    ' deleted above.
                    If InsertBd(PI_Hd.DATA_NO, b, genmGyoSyuFl.NormalLine, PI_MntYmd, PO_ErrMsg) < 0 Then Return -255
                    ' The base row copies every column of its normal line, then takes the
                    ' base-charge tax code, rate and amounts, and is stored with GYO_SYU_FL
                    ' KihonLine under the same MEI_SEQ.
                    If b.KihonLine.ExistLine AndAlso b.KihonLine.KousinSiji <> enmKouSiji.Del Then
                        Dim k As gtypUriBd = b
                        With b.KihonLine
                            k.KAZEI_CD = .KAZEI_CD : k.ZEIRIT = .ZEIRIT : k.TANKA = .TANKA : k.KIN = .KIN : k.GENTANKA = .GENTANKA : k.GENKA = .GENKA : k.ZEIOFF = .ZEIOFF : k.ZEI = .ZEI : k.IKKATUZEI = .IKKATUZEI
                        End With
                        If InsertBd(PI_Hd.DATA_NO, k, genmGyoSyuFl.KihonLine, PI_MntYmd, PO_ErrMsg) < 0 Then Return -255
                    End If
                Next
                '得意先請求累計の追加（月締の伝票）: 伝区毎に売掛符号を掛けて集計する
                If PI_Hd.SIME_TYPE = genmSimeType.Tuki AndAlso Run("INSERT INTO R12_SEIQ (KAISYA_CD, SEQSK_CD, TOKSK_CD, GENBA_CD, SEIQ_YMD, JIGYOU_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, ZEIOFF, ZEI, IKKATUZEI, KEIJO_FL, MNT_PG_ID, MNT_PC_NM, TRK_YMD, MNT_YMD, INPMAN)" &
                        " SELECT H.KAISYA_CD, H.SEQSK_CD, H.TOKSK_CD, H.GENBA_CD, H.SIME_YMD, H.JIGYOU_CD, LEFT(B.DENKU_CD, 1), H.DATA_NO, B.DENKU_CD, SUM(B.ZEIOFF) * DK.URIK_FUGO, SUM(B.ZEI) * DK.URIK_FUGO, SUM(B.IKKATUZEI) * DK.URIK_FUGO, H.KEIJO_FL, @PG_ID, @PC_NM, @MNT_YMD, @MNT_YMD, @INPMAN" &
                        " FROM D11_URI_HD AS H INNER JOIN D12_URI_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO INNER JOIN C06_DENKU AS DK ON DK.KAISYA_CD = B.KAISYA_CD AND DK.DENKU_CD = B.DENKU_CD" &
                        " WHERE DK.URIK_FUGO <> 0 AND H.KAISYA_CD = @KAISYA_CD AND H.DATA_NO = @DATA_NO" &
                        " GROUP BY H.KAISYA_CD, H.SEQSK_CD, H.TOKSK_CD, H.GENBA_CD, H.SIME_YMD, H.JIGYOU_CD, H.KEIJO_FL, H.DATA_NO, B.DENKU_CD, DK.URIK_FUGO", PO_ErrMsg,
                        "@PG_ID", gstrPgID, "@PC_NM", gstrTanmatuName, "@MNT_YMD", PI_MntYmd, "@INPMAN", gstrInpMan, "@KAISYA_CD", gstrKaiCd, "@DATA_NO", PI_Hd.DATA_NO) < 0 Then Return -255
                ' Passes False for PI_CanCommit so the schedule joins this transaction and is
                ' rolled back with the slip on failure.
                If PI_Hd.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake AndAlso
                   InsertKaisyuYoteiDataToDB(gstrKaiCd, PI_Hd.SEQSK_CD, PI_Hd.SIME_YMD, PI_Hd.GokeiKin_for_KaisyuYoteiData, PI_Hd.KaisyuMstRec, PI_MntYmd, False, PO_ErrMsg, PI_Hd.DATA_NO) <> 0 Then Return -255
                ' Logged after insertion so the log holds the rows just written.
                If gunyRIREKI_KBN = genmRirekiKbn.Yes AndAlso WriteLog(PI_Hd.DATA_NO, If(PI_Syori = enmKouSiji.Add, genmLogKbn.Insert, genmLogKbn.CurRec), PO_ErrMsg) < 0 Then Return -255
            End If
            If tran Then m_Com01.Commit() : tran = False
            ' Computed after commit, so it never blocks the save. Example: saiMax 100,000,000 with
            ' DATA_NO 60,000,000 leaves 40,000,000, under 50,000,000, so the warning is set.
            If saiMax <> 0 AndAlso saiMax - PI_Hd.DATA_NO < 50000000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf & "伝票分類＝売上のデータNoが、" & vbCrLf & "あと " & Format(saiMax - PI_Hd.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & vbCrLf & "システム担当者に連絡して下さい。"
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ErrText(ex)
            Return -255
        Finally
            ' Reached by any early return after BeginTrans; committed transactions have already
            ' cleared the flag.
            If tran Then m_Com01.RollBack()
        End Try
    End Function

    Private Function InsertHd(ByRef PI_Hd As gtypUriHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        '伝票金額（税込）と明細行数（消費税行を除く）は明細から数える
        Dim bd As List(Of gtypUriBd) = PI_Hd.Bd.FindAll(Function(b) Not b.DelChk AndAlso b.KousinSiji <> enmKouSiji.Del)
        With PI_Hd
            ' Values follow C_HD_COLS position by position. TOTAL_KIN sums ZEIOFF plus IKKATUZEI
            ' of live lines and their base lines, slip tax lines included, while LINE_CNT counts
            ' live lines below gunyTAX_LAST_LINE_NO.
            Return Insert("D11_URI_HD", C_HD_COLS, {PI_Hd.DATA_NO, .DEN_NO, Ymd(.DEN_YMD), Ymd(.HAIT_YMD), .HAIT_TIME, Ymd(.START_YMD), Ymd(.SETL_YMD), Ymd(.MON_SIMYMD), Ymd(.SIME_YMD), .SIME_YMD_INIT, CInt(.SIME_TYPE),
                .KESSAN_SETL_YMD, .ARAI_KESSAN_SETL_YMD, .TOKSK_CD, .TOKSK_NM1, .TOKSK_NM2, .SEQSK_CD, .GENBA_CD, .GENBA_NM1, .GENBA_NM2, .KENMEI, .POST_NO, .ADR1, .ADR2, .TELNO, .TOKSK_TNO, .GOTANTOU,
                .TAN_CD, .BUKA_CD, .JIGYOU_CD, CInt(.GENKAKE_FL), CInt(.TAX_PROC_FL), CInt(.KEIJO_FL), .KEIZOKU_FL, .KEIZOKU_INIT_FL, .TOKSK_KESSAN_FL, .JDATA_NO, .JYU_NO, .HDATA_NO, .MDATA_NO,
                .KENSYU_DATA_NO, .SEIBIURI_DATA_NO, .IMPORT_FL, .TENSO_FL, .DEN_FL, .TEKI_CD, .TEKI_NM, .MEMO, .HENK_YMD,
                bd.Sum(Function(b) b.ZEIOFF + b.IKKATUZEI + b.KihonLine.ZEIOFF + b.KihonLine.IKKATUZEI), bd.FindAll(Function(b) b.LINE_NO < gunyTAX_LAST_LINE_NO).Count, gstrInpMan}, .CNTER, PI_MntYmd, PO_ErrMsg)
        End With
    End Function

    Private Function InsertBd(ByVal PI_DataNo As Integer, ByVal PI_Bd As gtypUriBd, ByVal PI_GyoSyuFl As genmGyoSyuFl, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        With PI_Bd
            ' Values follow DATA_NO and then C_BD_COLS by position; body rows are always stored
            ' with CNTER 0.
            Return Insert("D12_URI_BD", "DATA_NO," & C_BD_COLS, {PI_DataNo, .MEI_SEQ, .LINE_NO, CInt(PI_GyoSyuFl), .DENKU_CD, .JDATA_NO, .JYU_NO, .JMEI_SEQ, .JLINE_NO, .SYUKKA_DATA_NO, .HENK_DATA_NO,
                .KENSYU_DATA_NO, .KENSYU_MEI_SEQ, .SEIBIURI_DATA_NO, .SEIBIURI_MEI_SEQ, .SOUKO_CD, .SIRSK_CD, .HIN_CD, .HIN_NM1, .KIKAKU, .HIN_SYU_CD, .KAZEI_CD, .ZEIRIT, .SUR, .TANI_NM, .TANKA, .KIN,
                .GENTANKA, .GENKA, .ZEIOFF, .ZEI, .IKKATUZEI, .TUKISU, .NISSU, .KIKAN_FROM, .KIKAN_TO, .HOSYO_NISSU, .HOSYO_TEKIYOU_NISSU, .IDLE_NISSU, .IDLE_NOBE_NISSU, .KADOU_NISSU, .HAIT_KBN,
                .KEIZOKU_FL, .SEIBI_FL, .BIKOU, .CHECK_MK, gstrInpMan}, 0, PI_MntYmd, PO_ErrMsg)
        End With
    End Function

    Private Function Insert(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal PI_Vals() As Object, ByVal PI_Cnter As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Example: "A,B" becomes A, B, KAISYA_CD, CNTER, MNT_YMD, CHG_YMD, and the value list
        ' gains the matching four values; PI_MntYmd fills both date columns.
        Dim cols() As String = (PI_Cols & ",KAISYA_CD,CNTER,MNT_YMD,CHG_YMD").Split(","c)
        Dim vals As New List(Of Object)(PI_Vals)
        vals.AddRange({gstrKaiCd, PI_Cnter, PI_MntYmd, PI_MntYmd})
        Dim prm As New List(Of Object)
        For i As Integer = 0 To cols.Length - 1
            ' Names and values pair by index, so each column needs a value at the same position; a
            ' Nothing value is stored as "".
            prm.AddRange({"@" & cols(i), If(vals(i), "")})
        Next
        Return Run("INSERT INTO " & PI_Tbl & " (" & String.Join(", ", cols) & ") VALUES (@" & String.Join(", @", cols) & ")", PO_ErrMsg, prm.ToArray)
    End Function

    Private Function WriteLog(ByVal PI_DataNo As Integer, ByVal PI_LogKbn As genmLogKbn, ByRef PO_ErrMsg As String) As Integer
        ' Handles the header table first and then the body table, with the log table first in each
        ' pair.
        For Each t As String() In {New String() {"DR11_URI_HD_LOG", "D11_URI_HD"}, New String() {"DR12_URI_BD_LOG", "D12_URI_BD"}}
            Dim dsLog As New DataSet, ds As New DataSet
            ' WHERE 1 = 0 returns no rows, only column lists, used to find which columns both
            ' tables share.
            If m_Com01.ExecuteAdapterPrm("SELECT * FROM " & t(0) & " WHERE 1 = 0", dsLog) < 0 OrElse
               m_Com01.ExecuteAdapterPrm("SELECT * FROM " & t(1) & " WHERE 1 = 0", ds) < 0 Then PO_ErrMsg = m_Com01.ErrorMessage : Return -255
            ' Only columns present in both tables are copied, so log tables may carry extra
            ' columns; the select list follows the live table's column order.
            Dim cols As String = String.Join(", ", ds.Tables(0).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) dsLog.Tables(0).Columns.Contains(c)))
            Dim fl As Boolean = dsLog.Tables(0).Columns.Contains("LOG_FL")
            ' Copies the current rows of this slip; LOG_FL is set to PI_LogKbn only when the log
            ' table has that column.
            If Run("INSERT INTO " & t(0) & " (" & cols & If(fl, ", LOG_FL", "") & ") SELECT " & cols & If(fl, ", @LOG_FL", "") & " FROM " & t(1) & " WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @DATA_NO", PO_ErrMsg,
                   "@LOG_FL", CInt(PI_LogKbn), "@KAISYA_CD", gstrKaiCd, "@DATA_NO", PI_DataNo) < 0 Then Return -255
        Next
        Return 0
    End Function
#End Region

#Region "出荷から売上を作る時の受注・倉庫品"
    ''' <summary>受注ヘッダの存在と更新カウンタを確かめる。-150:削除済 -100:他で更新 0:成功</summary>
    Public Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        PO_ErrMsg = ""
        Dim ds As New DataSet
        ' Reads the counter only; -150 when no row is found, -255 for other failures.
        Dim rc As Com01Def.Com01Err = m_Com01.ExecuteAdapterPrm("SELECT CNTER FROM D06_JYU_HD WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", ds, "@KAISYA_CD", PI_KaisyaCd, "@JDATA_NO", PI_JDataNo)
        If rc = Com01Def.Com01Err.Inv Then PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])" : Return -150
        If rc <> Com01Def.Com01Err.Ok Then PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])" : Return -255
        ' -1 skips the comparison, so the call then only confirms the order header exists.
        If PI_OldCnter <> -1 AndAlso CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
            PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
            Return -100
        End If
        Return 0
    End Function

    ''' <summary>受注ヘッダの更新カウンタを進める</summary>
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' Zero rows and a failed statement both return -255; only zero rows sets the message here,
        ' otherwise Run's message stays.
        Dim n As Integer = Run("UPDATE D06_JYU_HD SET CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", PO_ErrMsg, "@KAISYA_CD", PI_KaisyaCd, "@JDATA_NO", PI_JDataNo)
        If n = 0 Then PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
        Return If(n > 0, 0, -255)
    End Function

    ''' <summary>受注明細の出荷済フラグを更新する</summary>
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer, ByVal PI_SyukkaFl As genmSyukkaFl, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' A statement matching no row still returns 0; only a failed statement gives -255.
        Return If(Run("UPDATE D07_JYU_BD SET SYUKKA_FL = @SYUKKA_FL, MNT_YMD = @MNT_YMD, INPMAN = @INPMAN, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO AND JMEI_SEQ = @JMEI_SEQ", PO_ErrMsg,
                      "@SYUKKA_FL", CInt(PI_SyukkaFl), "@MNT_YMD", PI_MntYmd, "@INPMAN", gstrInpMan, "@KAISYA_CD", PI_KaisyaCd, "@JDATA_NO", PI_JDataNo, "@JMEI_SEQ", PI_JMeiSeq) < 0, -255, 0)
    End Function

    ''' <summary>出荷分を倉庫品データ(R31_SOUKO_HIN)に出庫として書く</summary>
    Public Function Insert_R31_SOUKO_HIN_Syukka(ByVal PI_KaisyaCd As String, ByVal PI_SyukkaDataNo As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' Each shipment row with a warehouse becomes an outbound record with negated quantity,
        ' dated by START_YMD and stored under the order's JDATA_NO as DATA_NO; rows with a blank
        ' SOUKO_CD are skipped.
        Return If(Run("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, SUR, SYUKKA_DATA_NO, TRK_YMD, MNT_YMD, INPMAN)" &
                      " SELECT KAISYA_CD, SOUKO_CD, HIN_CD, START_YMD, START_YMD, @DEN_BNR_CD, JDATA_NO, DENKU_CD, -SYUKKA_SUR, SYUKKA_DATA_NO, @MNT_YMD, @MNT_YMD, @INPMAN FROM D08_SYUKKA" &
                      " WHERE KAISYA_CD = @KAISYA_CD AND SYUKKA_DATA_NO = @SYUKKA_DATA_NO AND SOUKO_CD <> ''", PO_ErrMsg,
                      "@DEN_BNR_CD", C_DEN_BNR_CD, "@MNT_YMD", PI_MntYmd, "@INPMAN", gstrInpMan, "@KAISYA_CD", PI_KaisyaCd, "@SYUKKA_DATA_NO", PI_SyukkaDataNo) < 0, -255, 0)
    End Function
#End Region

    ''' <summary>パラメータ付きSQLを実行し、更新件数を返す（エラーは -255）</summary>
    Private Function Run(ByVal PI_Sql As String, ByRef PO_ErrMsg As String, ParamArray PI_Prm() As Object) As Integer
        ' Returns the affected row count, so callers can tell a failure (negative) from a
        ' statement that matched nothing (0).
        Dim n As Integer = 0
        If m_Com01.RunSqlPrm(PI_Sql, n, PI_Prm) <> Com01Def.Com01Err.Ok Then
            PO_ErrMsg = "売上データの更新に失敗しました。" & vbCrLf & m_Com01.ErrorMessage
            Return -255
        End If
        Return n
    End Function

    Private Shared Function Ymd(ByVal PI_Ymd As String) As String
        ' Nothing becomes "", and blanks and slashes are removed.
        Return Replace(Trim(If(PI_Ymd, "")), "/", "")
    End Function

    Private Shared Function ErrText(ByVal ex As Exception) As String
        ' Frame 1 is the method that called ErrText, so its Catch can report its own class and
        ' method name.
        Dim sf As StackFrame = New StackTrace().GetFrame(1)
        Return ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
    End Function
End Class
