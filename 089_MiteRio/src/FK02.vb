' Looks up master data for the current company (gstrKaiCd). Each FK02_Search_ function builds a
' T-SQL query for one master table and then does one of two things: it copies the single
' exact-code row into a module-level gusrFK02_ record, or it opens a modal picker, FRM_FK02_001 or
' FRM_FK02_002, with the query. The functions and dialogs exchange data only through module
' fields: callers set the prefix fields and gusrFK02_SearchCondHin first, a search sets
' genmFK02_Mode, gstrFK02_Sql and, for the second dialog, gstrFK02_initCd, and after the dialog
' closes it reads gblnFK02_Select. The public Set...Rec helpers map a DataRow onto a record, so
' code holding a row of the same shape can fill a record the same way. The string-built searches
' return 0 for a result, 100 for a dialog closed without a choice, 15 when the data layer reports
' Com01Err.Inv, and -255 otherwise; because all state is shared, overlapping searches overwrite
' each other's inputs and results.
Imports LornefenCmDB01
Imports LornefenCmDB01.Com01Def
Imports System.Text
Imports VBReport7
Imports System.Runtime.InteropServices

''' <summary>
''' As a standard module, every member is shared. Its public fields act as the channel between the
''' search functions, the code that calls them and the picker dialogs they open, so a value written
''' by one search stays visible to the next until that search resets it.
''' </summary>
Public Module FK02

    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"
    ''' <summary>
    ''' Caption of every error message box the search functions show from their Finally blocks.
    ''' FK02_Search_Genba's missing-customer message and FK02_Search_Gotantou do not use it.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "MDL_FK02"

#Region "検索結果取得用変数"

    ''' <summary>
    ''' One member per lookup kind. Members take implicit values 0, 1, 2 and so on in declaration
    ''' order. Each search stores its member in genmFK02_Mode, and SetTokskRec and SetSirskRec
    ''' branch on the mode passed to them to decide which columns feed the billing or payee fields.
    ''' </summary>
    Public Enum FK02Mode
        Toksk
        Toksk_2
        Seqsk
        Genba
        Sirsk
        Sihsk
        Nounyu
        Hin
        Tekiyou
        Koza
        Tanto
        Buka
        Jigyou
        Souko
        TokskBnr
        SirskBnr
        HinBnr1
        HinBnr2
        HinBnr3
        Kaisyu
        MitTekiyo
        SeibiBnr
        Hin_Multi
        Tanpin

    End Enum

    ''' <summary>
    ''' Filter on the usage flag SIYO_KBN, with implicit values SiyoAll=0, SiyoOn=1, SiyoOff=2 and
    ''' SiyoOnTeisi=3. FK02_Read_HinSyu and FK02_Search_Gotantou pass CInt of the member straight
    ''' into SQL, so reordering the members changes what they return. The string-built searches map
    ''' members to genmSiyoKbn values instead, and only the customer, billing, site, supplier and
    ''' payee searches give SiyoOnTeisi a condition.
    ''' </summary>
    Public Enum FK02Siyokbn
        SiyoAll
        SiyoOn
        SiyoOff
        SiyoOnTeisi
    End Enum

    ''' <summary>現在のモードを参照します </summary>
    ''' <remarks>FK02_Search_XXX()を呼ぶ直前に設定します</remarks>
    Public genmFK02_Mode As FK02Mode

    ''' <summary>選択状態を参照します</summary>
    ''' <remarks>selected=True:選択中 False:キャンセル</remarks>
    Public gblnFK02_Select As Boolean

    ''' <summary>検索対象のコード初期値を参照します</summary>
    Public gstrFK02_initCd As String

    ''' <summary>検索のSQL文を参照します</summary>
    Public gstrFK02_Sql As String

    ''' <summary>得意先コードの検索結果を参照します</summary>
    Public gusrFK02_Toksk As gtypToksk_Rec

    ''' <summary>
    ''' Result record for a customer row, reused for billing-destination results in gusrFK02_Seqsk.
    ''' A default instance has Nothing strings, so it should pass through Initialize before its
    ''' strings are read; SetTokskRec resets it itself before copying columns. Which columns feed
    ''' the SEQSK_ fields depends on the mode handed to SetTokskRec.
    ''' </summary>
    Public Structure gtypToksk_Rec
        Public TOKSK_CD As String    ' 客先コード
        Public TOKSK_NM1 As String    ' 客先名称１
        Public TOKSK_NM2 As String    ' 客先名称２
        Public KEISYO_NM As String    ' 敬称名
        Public TOKSK_RM As String    ' 客先略名
        Public TOKSK_TELNO As String    ' 客先電話
        Public TOKSK_ADR1 As String    ' 客先住所１
        Public JIGYOU_CD As String    ' 事業所コード
        Public EIG_TNT_CD As String    ' 営業担当コード
        Public GOTANTOU As String    ' 御担当名
        Public TOKSK_SYUBETU As String    ' 客先種別
        Public SEQSK_CD As String    ' 請求先コード
        Public SEQSK_NM1 As String    ' 請求先名称１
        Public SEQSK_NM2 As String    ' 請求先名称２
        Public SEQSK_RM As String    ' 請求先略名
        Public SIME_TYPE As genmSimeType    ' 締日種類
        Public KAISYU_CD_TUDO As String    ' 通常_回収方法
        Public SIME_YMD1 As Integer        ' 締日１
        Public KAISYU_CD1 As String        ' 毎月１_回収方法
        Public CHUKET_MD As String        ' 中決め回収年月
        Public CHUKET_KAISYU_CD As String        ' 中決め回収方法
        Public HONKET_MD As String        ' 本決め回収年月
        Public HONKET_KAISYU_CD As String        ' 本決め回収方法
        Public YAYOI_HJO As String    ' 弥生補助科目
        Public BUGYO_TORISK As String    ' 部課取引先
        Public YSN_T_DAY As String    ' 与信登録日
        Public YSN_T_GAK As Decimal       ' 与信登録額
        Public YSN_R_DAY As String    ' 与信改定日
        Public YSN_R_GAK As Decimal       ' 与信改定額
        Public TKA_SYURUI As genmTokskTkaSyurui       ' 単価種類
        ''' <summary>
        ''' Initialize sets this to 100 with HyojunUri as the price type; the rental pair below gets
        ''' the same defaults. A search overwrites both with the row's stored values.
        ''' </summary>
        Public TKA_KAKE_RATE As Integer       ' 単価掛率
        Public TKA_SYURUI_RENT As genmTokskTkaSyurui       ' 単価種類
        Public TKA_KAKE_RATE_RENT As Integer       ' 単価掛率
        Public KNG_HSU_FL As genmKngHsuFl
        Public TAX_HSU_FL As genmTaxHsuFl       ' 税転嫁方式
        Public TAX_PROC_FL As genmTaxProcFl       ' 税計算区分
        Public TAX_GENBA_BETU As genmTaxGenbaBetu
        Public NHN_PRN_FL As genmNhnPrnFl
        Public NHNSEQ_PRN_FL As genmNhnSeqPrnFl
        Public HIKITORI_PRN_FL As genmHikitoriPrnFl       ' 引取表紙印刷
        Public KENSYU_PRN_FL As genmKensyuPrnFl
        Public SOUSAI_SIRSK_CD As String    ' 相殺仕入先コード
        Public SOUSAI_SIRSK_RM As String    ' 相殺仕入先略名
        Public SIYO_KBN As genmSiyoKbn
        Public CNTER As Integer
        ''' <summary>
        ''' Resets the fields to empty strings, zeros and fixed enum defaults. The searches call it
        ''' on the global record before querying, so a failed or cancelled direct lookup leaves the
        ''' record cleared rather than holding the previous customer.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            KEISYO_NM = ""
            TOKSK_RM = ""
            TOKSK_TELNO = ""
            TOKSK_ADR1 = ""
            JIGYOU_CD = ""
            EIG_TNT_CD = ""
            GOTANTOU = ""
            TOKSK_SYUBETU = ""
            SEQSK_CD = ""
            SEQSK_NM1 = ""
            SEQSK_NM2 = ""
            SEQSK_RM = ""
            SIME_TYPE = genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            SIME_YMD1 = 0
            KAISYU_CD1 = ""
            CHUKET_MD = ""
            CHUKET_KAISYU_CD = ""
            HONKET_MD = ""
            HONKET_KAISYU_CD = ""
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            YSN_T_DAY = ""
            YSN_T_GAK = 0
            YSN_R_DAY = ""
            YSN_R_GAK = 0
            TKA_SYURUI = genmTokskTkaSyurui.HyojunUri
            TKA_KAKE_RATE = 100
            TKA_SYURUI_RENT = genmTokskTkaSyurui.HyojunUri
            TKA_KAKE_RATE_RENT = 100
            KNG_HSU_FL = genmKngHsuFl.UpDown
            TAX_HSU_FL = genmTaxHsuFl.UpDown
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            NHN_PRN_FL = genmNhnPrnFl.Common
            NHNSEQ_PRN_FL = genmNhnSeqPrnFl.Common
            HIKITORI_PRN_FL = genmHikitoriPrnFl.Common
            KENSYU_PRN_FL = genmKensyuPrnFl.Common
            SOUSAI_SIRSK_CD = ""
            SOUSAI_SIRSK_RM = ""
            SIYO_KBN = genmSiyoKbn.SiyoOn
            CNTER = 0
        End Sub
    End Structure

    ''' <summary>請求先コードの検索結果を参照します</summary>
    Public gusrFK02_Seqsk As gtypToksk_Rec

    ''' <summary>
    ''' Reads M38_SEIQ_MEI_BNR rows of the current company whose number lies in the inclusive range
    ''' PI_NoFr..PI_NoTo, ordered by number. An empty bound drops that side of the range: ('', '')
    ''' returns every row, and ('003', '') returns 003 and above by the column's string ordering.
    ''' Values travel as named parameters, so embedded quotes need no doubling.
    ''' </summary>
    Public Function FK02_Read_SeiqMeiBnr(ByVal PI_NoFr As String, ByVal PI_NoTo As String) As DataTable
        Dim ds As New DataSet
        gcnnMain.ExecuteAdapterPrm("SELECT * FROM M38_SEIQ_MEI_BNR WHERE KAISYA_CD = @KAI AND (@FR = '' OR SEIQ_MEI_BNR_NO >= @FR) AND (@TO = '' OR SEIQ_MEI_BNR_NO <= @TO) ORDER BY SEIQ_MEI_BNR_NO", ds, "@KAI", gstrKaiCd, "@FR", PI_NoFr, "@TO", PI_NoTo)
        ' The data layer's return code is not examined. When no table was filled, the caller still
        ' gets an empty DataTable rather than Nothing, so it can loop over Rows without testing
        ' for null first.
        Return If(ds.Tables.Count > 0, ds.Tables(0), New DataTable)
    End Function

    Public Function FK02_Read_HinSyu(ByVal PI_HinSyuCd As String, ByVal PI_SiyoKbnCond As FK02Siyokbn) As DataTable
        Dim ds As New DataSet
        gcnnMain.ExecuteAdapterPrm("SELECT * FROM M62_HIN_SYU WHERE KAISYA_CD = @KAI AND (@CD = '' OR HIN_SYU_CD = @CD) AND (@SIYO = 0 OR (@SIYO = 1 AND SIYO_KBN = 1) OR (@SIYO = 2 AND SIYO_KBN = 0) OR (@SIYO = 3 AND SIYO_KBN IN (1, 2))) ORDER BY JUNJO, HIN_SYU_CD",
                                   ds, "@KAI", gstrKaiCd, "@CD", PI_HinSyuCd, "@SIYO", CInt(PI_SiyoKbnCond))
        ' The same empty-table fallback as FK02_Read_SeiqMeiBnr. Callers cannot tell a failed read
        ' from a filter that matched nothing.
        Return If(ds.Tables.Count > 0, ds.Tables(0), New DataTable)
    End Function

    ''' <summary>現場コードの検索結果を参照します</summary>
    Public gusrFK02_Genba As gtypGenba_Rec

    ''' <summary>
    ''' Result record for a site that belongs to a customer. In dialog mode, FK02_Search_Genba puts
    ''' the customer code into TOKSK_CD before the dialog opens. SetGenbaRec does not read TOKSK_CD
    ''' from the row, so after a direct lookup it holds the empty string from Initialize.
    ''' </summary>
    Public Structure gtypGenba_Rec
        Public TOKSK_CD As String        ' 客先コード
        Public GENBA_CD As String        ' 現場コード
        Public GENBA_NM1 As String        ' 現場名称１
        Public GENBA_NM2 As String        ' 現場名称２
        Public GENBA_RM As String        ' 現場略名
        Public TELNO As String        ' 電話番号
        Public POST_NO As String        ' 郵便番号
        Public ADR1 As String        ' 住所１
        Public ADR2 As String        ' 住所２
        Public GOTANTOU As String        ' 御担当
        Public SIYO_KBN As genmSiyoKbn            ' 使用区分
        ''' <summary>
        ''' SIYO_KBN defaults to SiyoOn; every other field becomes an empty string.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = ""
            GENBA_CD = ""
            GENBA_NM1 = ""
            GENBA_NM2 = ""
            GENBA_RM = ""
            TELNO = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            GOTANTOU = ""
            SIYO_KBN = genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    ''' <summary>仕入先コードの検索結果を参照します</summary>
    Public gusrFK02_Sirsk As gtypSirsk_Rec

    ''' <summary>
    ''' Result record for a supplier, reused for payee results in gusrFK02_Sihsk. The SIHSK_ fields
    ''' hold either the payee joined from another supplier row or the row's own code and names,
    ''' depending on the mode handed to SetSirskRec.
    ''' </summary>
    Public Structure gtypSirsk_Rec
        Public SIRSK_CD As String    ' 仕入先コード
        Public SIRSK_NM1 As String    ' 仕入先名称１
        Public SIRSK_NM2 As String    ' 仕入先名称２
        Public SIRSK_RM As String    ' 仕入先略名
        Public JIGYOU_CD As String    ' 事業所コード
        Public EIG_TNT_CD As String    ' 営業担当コード
        Public SIRSK_SYUBETU As String    ' 仕入先種別
        Public SIHSK_CD As String    ' 支払先コード
        Public SIHSK_NM1 As String    ' 支払先名称１
        Public SIHSK_NM2 As String    ' 支払先名称２
        Public SIHSK_RM As String    ' 支払先略名
        Public GOTANTOU As String    ' 御担当名
        Public SIME_TYPE As genmSimeType    ' 締日種類
        Public KAISYU_CD_TUDO As String        ' 通常_回収方法
        Public SIME_YMD1 As Integer        ' 締日１
        Public KAISYU_CD1 As String        ' 毎月１_回収方法
        Public CHUKET_MD As String        ' 中決め回収年月
        Public CHUKET_KAISYU_CD As String        ' 中決め回収方法
        Public HONKET_MD As String        ' 本決め回収年月
        Public HONKET_KAISYU_CD As String        ' 本決め回収方法
        Public YAYOI_HJO As String    ' 弥生補助科目
        Public BUGYO_TORISK As String    ' 部課取引先
        Public SOUSAI_TOKSK_CD As String    ' 相殺得意先コード
        Public SOUSAI_TOKSK_RM As String    ' 相殺得意先略名
        ''' <summary>
        ''' Clears every field to an empty string except SIME_TYPE, which becomes Tuki, and
        ''' SIME_YMD1, which becomes 0. The supplier and payee searches call it on their global
        ''' records before querying.
        ''' </summary>
        Public Sub Initialize()
            SIRSK_CD = ""
            SIRSK_NM1 = ""
            SIRSK_NM2 = ""
            SIRSK_RM = ""
            JIGYOU_CD = ""
            EIG_TNT_CD = ""
            SIRSK_SYUBETU = ""
            SIHSK_CD = ""
            SIHSK_NM1 = ""
            SIHSK_NM2 = ""
            SIHSK_RM = ""
            GOTANTOU = ""
            SIME_TYPE = genmSimeType.Tuki
            KAISYU_CD_TUDO = ""
            SIME_YMD1 = 0
            KAISYU_CD1 = ""
            CHUKET_MD = ""
            CHUKET_KAISYU_CD = ""
            HONKET_MD = ""
            HONKET_KAISYU_CD = ""
            YAYOI_HJO = ""
            BUGYO_TORISK = ""
            SOUSAI_TOKSK_CD = ""
            SOUSAI_TOKSK_RM = ""
        End Sub
    End Structure

    ''' <summary>支払先コードの検索結果を参照します</summary>
    Public gusrFK02_Sihsk As gtypSirsk_Rec

    ''' <summary>納入先コードの検索結果を参照します</summary>
    Public gusrFK02_Nounyu As gtypNounyu_Rec

    ''' <summary>
    ''' Filled field by field inside FK02_Search_Nounyusaki rather than by a Set...Rec helper. In
    ''' dialog mode, JIGYOU_CD carries the office code into the dialog before any result exists.
    ''' </summary>
    Public Structure gtypNounyu_Rec
        Public NOUNYU_CD As String        ' 納入先コード
        Public NOUNYU_NM1 As String        ' 納入先名称１
        Public NOUNYU_NM2 As String        ' 納入先名称２
        Public NOUNYU_RM As String        ' 納入先略名
        Public POST_NO As String        ' 郵便番号
        Public ADR1 As String        ' 住所１
        Public ADR2 As String        ' 住所２
        Public TELNO As String        ' 電話番号
        Public FAXNO As String        ' FAX番号
        Public JIGYOU_CD As String        ' 事業所コード
        Public Sub Initialize()
            NOUNYU_CD = ""
            NOUNYU_NM1 = ""
            NOUNYU_NM2 = ""
            NOUNYU_RM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            JIGYOU_CD = ""
        End Sub
    End Structure

    ''' <summary>商品コードの検索条件</summary>
    Public gusrFK02_SearchCondHin As gtypSearchCondHin

    ''' <summary>
    ''' Extra conditions for product searches, kept in gusrFK02_SearchCondHin between calls. Of
    ''' these fields, only ZaikoYou and TanpinFl change the SQL text built in this module.
    ''' </summary>
    Public Structure gtypSearchCondHin
        Public TokskCd As String
        Public SirskCd As String
        Public JigyouCd As String
        Public ZaikoYou As genmFindZaikoYouhi
        Public TanpinFl As genmFindTapinFl
        Public JisyaTasyaFl As genmFindJisyaTasyaFl
        ''' <summary>
        ''' In VB, both names before As Integer become Integer. Initialize does not touch these
        ''' three fields, so they keep whatever value the caller last assigned to the structure.
        ''' </summary>
        Public SyokeihiCheckOn, SyokeihiLockOn As Integer, Hyoji_SiteiSirsk As Boolean

        ''' <summary>
        ''' The All values make ZaikoYou and TanpinFl add no WHERE condition in either product
        ''' search.
        ''' </summary>
        Public Sub Initialize()
            TokskCd = ""
            SirskCd = ""
            JigyouCd = ""
            ZaikoYou = genmFindZaikoYouhi.All
            TanpinFl = genmFindTapinFl.All
            JisyaTasyaFl = genmFindJisyaTasyaFl.All
        End Sub

        ''' <summary>
        ''' A structure that was never initialized has Nothing strings, and TokskCd being Nothing is
        ''' taken as that state and triggers a full Initialize. Otherwise the three code fields are
        ''' trimmed in place. Example: a fresh New gtypSearchCondHin goes through Initialize and
        ''' ends with empty codes and All filters.
        ''' </summary>
        Public Sub TrimVal()
            If TokskCd Is Nothing Then
                Initialize()
            Else
                TokskCd = TokskCd.Trim()
                SirskCd = SirskCd.Trim()
                JigyouCd = JigyouCd.Trim()
            End If
        End Sub
    End Structure

    ''' <summary>商品コードの検索結果を参照します</summary>
    Public gusrFK02_Hin As gtypHin_Rec

    ''' <summary>複数商品コードの検索結果を参照します</summary>
    Public gusrFK02Multi_Hin As New List(Of gtypHin_Rec)

    ''' <summary>
    ''' Result record for a product row, and the element type of gusrFK02Multi_Hin. The two
    ''' accessory lists are reference types, so assigning the structure copies only the references.
    ''' Two copies made from one record then share the same lists until Initialize gives one of them
    ''' new ones.
    ''' </summary>
    Public Structure gtypHin_Rec
        Public HIN_CD As String
        Public HIN_KM As String
        Public HIN_NM As String
        Public HIN_RM As String
        Public MEKAHIN As String       ' メーカー品番
        Public JIGYOU_CD As String
        Public HIN_BNR_CD1 As String
        Public HIN_BNR_NM1 As String
        Public HIN_BNR_CD2 As String
        Public HIN_BNR_NM2 As String
        Public HIN_BNR_CD3 As String
        Public HIN_BNR_NM3 As String
        ''' <summary>
        ''' Integer flag. FK02_Search_Hin with ZaikoYou=Need keeps only products where this column
        ''' is 1.
        ''' </summary>
        Public ZAIKO_YOUHI As Integer       ' 在庫要否
        Public KAKERITU_YOUHI As genmKakerituYouhi       ' 掛率要否
        Public HIN_SYU_CD As String    ' 品種コード defMFKCON.mptrfNO
        Public HIN_SYU_RM As String    ' 品種略名   defMFKCON.mptrfNO
        Public HIN_SYU_BNR As genmHinSyuBnr    ' 品種分類   mptrfKBNHSY   defFKCON.mptrfKBNHSY
        Public HIN_KBN1 As String    ' 価格表コード１
        Public HIN_KBN2 As String    ' 価格表コード２
        Public HIN_KBN3 As String    ' 価格表コード３
        Public HIN_KBN4 As String    ' 価格表コード４
        Public HIN_KBN5 As String    ' 価格表コード５
        Public KAZEI_URICD As String    ' 課税売上コード
        Public KAZEI_SIRCD As String    ' 課税仕入コード
        Public TANA_HOU As genmTanaHou    ' 棚卸方法
        Public GENKA_HOU As genmGenkaHou    ' 原価方法       defMFKCON.mptgmHOH
        Public JISYA_TASYA_FL As genmJisyaTasyaFl    ' 自社他者区分 mptgmJST      defFKCON.mptgmJST
        Public HOSYO_NISSU As Decimal    ' 保証期間（日数）
        Public IDLE_VALID_FL As genmIdleValidKbn    ' 廃止済有効区分
        Public HGEN_TNK_NUKI As Decimal   ' 売上原単価（税抜）
        Public HSIR_TNK_NUKI As Decimal    ' 仕入原単価（税抜）
        Public HURI_TNK_NUKI As Decimal  ' 現商品売上単価（税抜）
        Public URI_TNK1_NUKI As Decimal   ' 売単価１（税抜）
        Public URI_TNK2_NUKI As Decimal   ' 売単価２（税抜）
        Public URI_TNK3_NUKI As Decimal   ' 売単価３（税抜）
        Public URI_TNK4_NUKI As Decimal   ' 売単価４（税抜）
        Public HURI_TNK_NUKI_KIHON As Decimal   ' 基本売上単価（税抜）
        Public HGEN_TNK_NUKI_KIHON As Decimal   ' 基本売上原単価（税抜）
        Public URI_TNK1_NUKI_KIHON As Decimal   ' 売単価１（税抜）
        Public URI_TNK2_NUKI_KIHON As Decimal   ' 売単価２（税抜）
        Public URI_TNK3_NUKI_KIHON As Decimal   ' 売単価３（税抜）
        Public URI_TNK4_NUKI_KIHON As Decimal   ' 売単価４（税抜）
        Public HGEN_TNK_NUKI_RENT As Decimal   ' 売上原単価（税抜）
        Public HURI_TNK_NUKI_RENT As Decimal  ' 現商品売上単価（税抜）
        Public URI_TNK1_NUKI_RENT As Decimal   ' 売単価１（税抜）
        Public URI_TNK2_NUKI_RENT As Decimal   ' 売単価２（税抜）
        Public URI_TNK3_NUKI_RENT As Decimal   ' 売単価３（税抜）
        Public URI_TNK4_NUKI_RENT As Decimal   ' 売単価４（税抜）
        Public HGEN_TNK_NUKI_HI As Decimal   ' 売上原単価（税抜）
        Public HURI_TNK_NUKI_HI As Decimal  ' 現商品売上単価（税抜）
        Public URI_TNK1_NUKI_HI As Decimal   ' 売単価１（税抜）
        Public URI_TNK2_NUKI_HI As Decimal   ' 売単価２（税抜）
        Public URI_TNK3_NUKI_HI As Decimal   ' 売単価３（税抜）
        Public URI_TNK4_NUKI_HI As Decimal   ' 売単価４（税抜）
        Public HGEN_TNK_NUKI_TUKI As Decimal   ' 売上原単価（税抜）
        Public HURI_TNK_NUKI_TUKI As Decimal  ' 現商品売上単価（税抜）
        Public URI_TNK1_NUKI_TUKI As Decimal   ' 売単価１（税抜）
        Public URI_TNK2_NUKI_TUKI As Decimal   ' 売単価２（税抜）
        Public URI_TNK3_NUKI_TUKI As Decimal   ' 売単価３（税抜）
        Public URI_TNK4_NUKI_TUKI As Decimal   ' 売単価４（税抜）
        Public MESSON_TNK_NUKI As Decimal  ' 売上値引単価（税抜）
        Public MESSON_GEN_TNK_NUKI As Decimal  ' 売上値引原単価（税抜）
        Public ZAIKO_TNK_NUKI As Decimal    ' 在庫単価（税抜）
        Public TANI_NM As String      ' 単位名
        Public TOKSK_CD As String      ' 得意先コード
        Public TOKSK_RM As String
        Public SIRSK_CD As String      ' 仕入先コード
        Public SIRSK_RM As String
        Public TANI_JUR As Decimal    ' 単位重量
        Public JUR_TANI_NM As String      ' 重量単位名
        Public KNG_HSU_FL As Integer    ' 金額端数処理
        Public GAZO_PATH As String      ' 画像パス
        Public COMMENT As String      ' コメント
        ''' <summary>
        ''' True only when the stored TANPIN_FL column equals 1; SetHinRec turns every other number
        ''' into False.
        ''' </summary>
        Public TANPIN_FL As Boolean
        Public KIZAI_FL As genmKizaiFl      ' 機材区分
        Public SIYO_KBN As Integer    ' 使用区分   defFKCON.mptrfKBNSIY
        Public HINDO As Integer    ' @IZENTOKUI5  頻度
        Public M09_HIN_NM As String  ' 客先商品名
        Public M10_HIN_NM As String  ' 仕入先商品名
        Public KANRI_NO As String    ' 管理番号
        ''' <summary>
        ''' Accessory codes and quantities are parallel lists: entry n of one belongs to entry n of
        ''' the other. On a default instance both are Nothing, so Initialize must run before
        ''' SetHinRec adds to them.
        ''' </summary>
        Public SYOKEIHI_FL As Integer, HinCd_AccessoryList As List(Of String), Sur_AccessoryList As List(Of Decimal)

        ''' <summary>
        ''' Besides clearing the values, Initialize allocates fresh accessory lists, which is what
        ''' makes the Add calls in SetHinRec valid. Any list a copy of the record still refers to is
        ''' left as it was.
        ''' </summary>
        Public Sub Initialize()
            HIN_CD = ""
            HIN_KM = ""
            HIN_NM = ""
            HIN_RM = ""
            MEKAHIN = ""
            JIGYOU_CD = ""
            HIN_BNR_CD1 = ""
            HIN_BNR_NM1 = ""
            HIN_BNR_CD2 = ""
            HIN_BNR_NM2 = ""
            HIN_BNR_CD3 = ""
            HIN_BNR_NM3 = ""
            ZAIKO_YOUHI = 0
            KAKERITU_YOUHI = genmKakerituYouhi.NotNeed
            HIN_SYU_CD = ""
            HIN_SYU_RM = ""
            HIN_SYU_BNR = genmHinSyuBnr.Hanbai
            HIN_KBN1 = ""
            HIN_KBN2 = ""
            HIN_KBN3 = ""
            HIN_KBN4 = ""
            HIN_KBN5 = ""
            KAZEI_URICD = ""
            KAZEI_SIRCD = ""
            TANA_HOU = 0
            GENKA_HOU = genmGenkaHou.StandardCost
            JISYA_TASYA_FL = genmJisyaTasyaFl.Jisya
            HOSYO_NISSU = 0
            IDLE_VALID_FL = genmIdleValidKbn.Valid
            HGEN_TNK_NUKI = 0
            HSIR_TNK_NUKI = 0
            HURI_TNK_NUKI = 0
            URI_TNK1_NUKI = 0
            URI_TNK2_NUKI = 0
            URI_TNK3_NUKI = 0
            URI_TNK4_NUKI = 0
            HURI_TNK_NUKI_KIHON = 0
            HGEN_TNK_NUKI_KIHON = 0
            URI_TNK1_NUKI_KIHON = 0
            URI_TNK2_NUKI_KIHON = 0
            URI_TNK3_NUKI_KIHON = 0
            URI_TNK4_NUKI_KIHON = 0
            HGEN_TNK_NUKI_RENT = 0
            HURI_TNK_NUKI_RENT = 0
            URI_TNK1_NUKI_RENT = 0
            URI_TNK2_NUKI_RENT = 0
            URI_TNK3_NUKI_RENT = 0
            URI_TNK4_NUKI_RENT = 0
            HGEN_TNK_NUKI_HI = 0
            HURI_TNK_NUKI_HI = 0
            URI_TNK1_NUKI_HI = 0
            URI_TNK2_NUKI_HI = 0
            URI_TNK3_NUKI_HI = 0
            URI_TNK4_NUKI_HI = 0
            HGEN_TNK_NUKI_TUKI = 0
            HURI_TNK_NUKI_TUKI = 0
            URI_TNK1_NUKI_TUKI = 0
            URI_TNK2_NUKI_TUKI = 0
            URI_TNK3_NUKI_TUKI = 0
            URI_TNK4_NUKI_TUKI = 0
            MESSON_TNK_NUKI = 0
            MESSON_GEN_TNK_NUKI = 0
            ZAIKO_TNK_NUKI = 0
            TANI_NM = ""
            TOKSK_CD = ""
            TOKSK_RM = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            TANI_JUR = 0
            JUR_TANI_NM = ""
            KNG_HSU_FL = 0
            GAZO_PATH = ""
            COMMENT = ""
            TANPIN_FL = False
            KIZAI_FL = genmKizaiFl.Sonota
            SIYO_KBN = 0
            HINDO = 0
            M09_HIN_NM = ""
            M10_HIN_NM = ""
            KANRI_NO = ""
            SYOKEIHI_FL = 0 : HinCd_AccessoryList = New List(Of String) : Sur_AccessoryList = New List(Of Decimal)
        End Sub
    End Structure

    ''' <summary>単品コードの検索結果を参照します</summary>
    Public gusrFK02_Tanpin As gtypTanpin_Rec

    ''' <summary>
    ''' Result record for one individually managed unit, filled by SetTanpinRec. SOUKO_CD and
    ''' SOUKO_RM describe the warehouse stored in the unit's SOUKO_CD column; the _NOW pair
    ''' describes the warehouse in SOUKO_CD_NOW. When that current warehouse has no master row,
    ''' SOUKO_RM_NOW holds its code instead of a name.
    ''' </summary>
    Public Structure gtypTanpin_Rec
        Public HIN_CD As String
        Public HIN_NM As String
        Public HIN_RM As String
        Public KANRI_NO As String
        Public ST_KAZN_YMD As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public ZAIKO_KIN As Decimal
        Public SYUTOKU_YMD As String
        Public SYUTOKU_KIN As Decimal
        Public TAIYO_NENSU As Integer
        Public JOKYAKU_YMD As String
        Public SYOZOKU_JIGYOU_CD As String
        Public CAR_SYU_FL As genmCarSyuFl
        Public CAR_KEI_FL As genmCarKeiFl
        Public CAR_LISENCE_NO As String
        Public CAR_NAME As String
        Public CAR_COLOR As String
        Public COMMENT As String
        Public SOUKO_CD_NOW As String
        Public SOUKO_RM_NOW As String
        ''' <summary>
        ''' Car flags default to None, and amounts and years to 0; the strings become empty.
        ''' </summary>
        Public Sub Initialize()
            HIN_CD = ""
            HIN_NM = ""
            HIN_RM = ""
            KANRI_NO = ""
            ST_KAZN_YMD = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            SYUTOKU_YMD = ""
            SYUTOKU_KIN = 0
            TAIYO_NENSU = 0
            JOKYAKU_YMD = ""
            SYOZOKU_JIGYOU_CD = ""
            CAR_SYU_FL = genmCarSyuFl.None
            CAR_KEI_FL = genmCarKeiFl.None
            CAR_LISENCE_NO = ""
            CAR_NAME = ""
            CAR_COLOR = ""
            COMMENT = ""
            SOUKO_CD_NOW = ""
            SOUKO_RM_NOW = ""
        End Sub
    End Structure

    ''' <summary>摘要コードの検索結果を参照します</summary>
    Public gusrFK02_Tekiyou As gtypTekiyou_Rec

    ''' <summary>
    ''' Code and name only. FK02_Search_Tekiyou fills both straight from its two-column query.
    ''' </summary>
    Public Structure gtypTekiyou_Rec
        Public TEKI_CD As String
        Public TEKI_NM As String
        Public Sub Initialize()
            TEKI_CD = ""
            TEKI_NM = ""
        End Sub
    End Structure

    ''' <summary>口座コードの検索結果を参照します</summary>
    Public gusrFK02_Koza As gtypKoza_Rec

    ''' <summary>
    ''' KOZA_SYU_NM is computed in SQL by FK02_Search_Koza: KOZA_SYU 1 gives 当座, any other value
    ''' gives 普通. Initialize presets the matching pair Toza/当座 so the two fields agree even before a
    ''' search.
    ''' </summary>
    Public Structure gtypKoza_Rec
        Public KOZA_CD As String        ' 口座コード
        Public BANK_CD As String        ' 銀行コード
        Public SITEN_CD As String        ' 支店コード
        Public KOZA_SYU As genmKozaSyu          ' 口座種類 
        Public KOZA_SYU_NM As String    ' 口座種類名称
        Public KOZA_NO As String        ' 口座番号
        Public KOZA_NM As String        ' 口座名義
        Public BANK_KM As String        ' 銀行名称
        Public SITEN_KM As String        ' 支店名称
        Public KANAMEIGI As String        ' 口座名義（カナ）
        Public YAYOI_HJO As String        ' 弥生補助科目
        Public BUGYO_HJO As String        ' 部課補助科目
        Public Sub Initialize()
            KOZA_CD = ""
            BANK_CD = ""
            SITEN_CD = ""
            KOZA_SYU = genmKozaSyu.Toza
            KOZA_SYU_NM = "当座"
            KOZA_NO = ""
            KOZA_NM = ""
            BANK_KM = ""
            SITEN_KM = ""
            KANAMEIGI = ""
            YAYOI_HJO = ""
            BUGYO_HJO = ""
        End Sub
    End Structure

    ''' <summary>担当者コードの検索結果を参照します</summary>
    Public gusrFK02_Tanto As gtypTanto_Rec

    ''' <summary>
    ''' The department, office and warehouse fields come through a chain of left joins in
    ''' FK02_Search_Tanto. A staff member without a department therefore gets empty strings for all
    ''' of them. In dialog mode, BUKA_CD and JIGYOU_CD are preset before the dialog opens.
    ''' </summary>
    Public Structure gtypTanto_Rec
        Public TAN_CD As String    ' 担当者コード
        Public TAN_NM As String    ' 担当者名称
        Public TAN_RM As String    ' 担当者略名
        Public BUKA_CD As String    ' 部課コード
        Public BUKA_RM As String    ' 部課略名
        Public JIGYOU_CD As String      ' 事業所コード
        Public JIGYOU_NM As String      ' 事業所名称
        Public JIGYOU_RM As String      ' 事業所略名
        Public SOUKO_CD As String      ' 倉庫コード
        Public SOUKO_RM As String      ' 倉庫略名
        Public PASS As String    ' パスワード
        Public SIYO_KBN As genmSiyoKbn    ' 使用区分
        Public Sub Initialize()
            TAN_CD = ""
            TAN_NM = ""
            TAN_RM = ""
            BUKA_CD = ""
            BUKA_RM = ""
            JIGYOU_CD = ""
            JIGYOU_NM = ""
            JIGYOU_RM = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            PASS = ""
            SIYO_KBN = genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    ''' <summary>部課コードの検索結果を参照します</summary>
    Public gusrFK02_Buka As gtypBuka_Rec

    ''' <summary>
    ''' In dialog mode, JIGYOU_CD carries the office code into the dialog; a direct lookup
    ''' overwrites it with the department's own office.
    ''' </summary>
    Public Structure gtypBuka_Rec
        Public BUKA_CD As String        ' 部課コード
        Public BUKA_NM As String        ' 部課名称
        Public BUKA_RM As String    ' 部課略名
        Public JIGYOU_CD As String      ' 事業所コード
        Public Sub Initialize()
            BUKA_CD = ""
            BUKA_RM = ""
            BUKA_NM = ""
            JIGYOU_CD = ""
        End Sub
    End Structure

    ''' <summary>事業所コードの検索結果を参照します</summary>
    Public gusrFK02_Jigyou As gtypJigyou_Rec

    ''' <summary>
    ''' SOUKO_CD is the office's warehouse code, the same column FK02_Search_Tanto follows to find a
    ''' staff member's warehouse.
    ''' </summary>
    Public Structure gtypJigyou_Rec
        Public JIGYOU_CD As String    ' 事業所コード
        Public JIGYOU_NM As String    ' 事業所名称
        Public JIGYOU_RM As String    ' 事業所略名
        Public SOUKO_CD As String    ' 倉庫コード
        Public PRINT_MOJI1 As String    ' 印刷用自由文字１
        Public PRINT_MOJI2 As String    ' 印刷用自由文字２
        Public PRINT_MOJI3 As String    ' 印刷用自由文字３
        Public Sub Initialize()
            JIGYOU_CD = ""
            JIGYOU_NM = ""
            JIGYOU_RM = ""
            SOUKO_CD = ""
            PRINT_MOJI1 = ""
            PRINT_MOJI2 = ""
            PRINT_MOJI3 = ""
        End Sub
    End Structure

    ''' <summary>倉庫コードの検索結果を参照します</summary>
    Public gusrFK02_Souko As gtypSouko_Rec

    ''' <summary>
    ''' SOUKO_KBN defaults to Jisya and SIYO_KBN to SiyoOn. FK02_Search_Souko can exclude warehouses
    ''' whose SOUKO_KBN is ZaikoNotNeed.
    ''' </summary>
    Public Structure gtypSouko_Rec
        Public SOUKO_CD As String    ' 倉庫コード
        Public SOUKO_NM As String    ' 倉庫名称
        Public SOUKO_RM As String    ' 倉庫略名
        Public SOUKO_KBN As genmSoukoKbn
        Public SIYO_KBN As genmSiyoKbn        ' 使用区分
        Public Sub Initialize()
            SOUKO_CD = ""
            SOUKO_NM = ""
            SOUKO_RM = ""
            SOUKO_KBN = genmSoukoKbn.Jisya
            SIYO_KBN = genmSiyoKbn.SiyoOn
        End Sub
    End Structure

    ''' <summary>得意先分類コードの検索結果を参照します</summary>
    Public gusrFK02_TokskBnr As gtypBnr_Rec

    ''' <summary>仕入先分類コードの検索結果を参照します</summary>
    Public gusrFK02_SirskBnr As gtypBnr_Rec

    ''' <summary>商品分類コードの検索結果を参照します</summary>
    Public gusrFK02_HinBnr As gtypBnr_Rec

    ''' <summary>倉庫分類コードの検索結果を参照します</summary>
    Public gusrFK02_SoukoBnr As gtypBnr_Rec

    ''' <summary>回収方法コードの検索結果を参照します</summary>
    Public gusrFK02_Kaisyu As gtypBnr_Rec

    ''' <summary>見積摘要コードの検索結果を参照します</summary>
    Public gusrFK02_MitTekiyo As gtypBnr_Rec

    ''' <summary>整備分類コードの検索結果を参照します</summary>
    Public gusrFK02_SeibiBnr As gtypBnr_Rec
    ''' <summary>分類コード（商品分類/・仕入先分類など）の検索結果を参照します</summary>
    Public Structure gtypBnr_Rec
        ''' <summary>
        ''' Shared shape for every classification-like search, which aliases its code and name
        ''' columns to BNR_CD and BNR_NM. BNR_KBN is set only by the product-classification searches
        ''' ('1', '2' or '3'); the others leave it empty.
        ''' </summary>
        Public BNR_KBN As String
        Public BNR_CD As String
        Public BNR_NM As String
        ''' <summary>
        ''' Parent codes for product classifications: level 2 fills CD1 and CD2, and level 3 fills
        ''' all three. Initialize leaves these three untouched, so they keep earlier values until a
        ''' product-classification lookup overwrites them.
        ''' </summary>
        Public HIN_BNR_CD1 As String
        Public HIN_BNR_CD2 As String
        Public HIN_BNR_CD3 As String
        Public Sub Initialize()
            BNR_KBN = ""
            BNR_CD = ""
            BNR_NM = ""
        End Sub
    End Structure

#End Region

#Region "汎用変数"

    ''' <summary>検索ダイアログに表示するXXXコードにあらかじめセットしておく頭コード</summary>
    Public gusrFK02_TokskCdTop As String
    ''' <summary>
    ''' Prefix for the supplier and payee dialogs. FK02_Search_Sirsk and FK02_Search_Sihsk trim it
    ''' at the start and clear it in Finally, so it applies to exactly one call and must be set
    ''' right before that call.
    ''' </summary>
    Public gusrFK02_SirskCdTop As String

    ''' <summary>
    ''' Prefix for the delivery-destination dialog. FK02_Search_Nounyusaki trims it at the start and
    ''' clears it whatever the outcome.
    ''' </summary>
    Public gusrFK02_NounyuCdTop As String


    ''' <summary>
    ''' Prefix for product dialogs. Both FK02_Search_Hin and FK02_SearchMulti_Hin clear it on every
    ''' exit.
    ''' </summary>
    Public gusrFK02_HinCdTop As String
    ''' <summary>
    ''' When non-empty, product searches join M09_TOKSK_HIN_INSATU for this customer and return its
    ''' HIN_NM as M09_HIN_NM. This field takes precedence over the supplier field below, and it is
    ''' cleared after every product search.
    ''' </summary>
    Public gusrFK02_HinOutTokskCd As String
    ''' <summary>
    ''' Used only when the customer field above is empty. It joins M10_SIRSK_HIN_INSATU for this
    ''' supplier and returns M10_HIN_NM; it is also cleared after every product search.
    ''' </summary>
    Public gusrFK02_HinOutSirskCd As String

    ''' <summary>検索ダイアログのタイトルに追加する文字</summary>
    Public genmFK02_002_TitleAdd As String = ""

    ' 複数商品コードで使用
    ' TopCode(検索するコード
    Public gintFK02_Top As Integer = 0

#End Region

#Region "検索"
    ''' <summary>得意先コードを検索します </summary>
    ''' <param name="PI_TokskCd">得意先コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <param name="PI_JigyouCd">新規得意先コードの場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Toksk(ByVal PI_TokskCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                            Optional ByVal PI_JigyouCd As String = "") _
                                            As Integer

        ' Holds the data layer's outcome for the direct-lookup path; the dialog path never assigns
        ' it.
        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        ' -255 is what the caller gets unless a branch assigns 0, 15 or 100. Any exception, or any
        ' read failure other than Inv, leaves it in place.
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try


            ' Set before the query is built because SetTokskRec is later handed this mode. In
            ' Toksk mode it reads the SEQSK_ aliases that only this query adds.
            genmFK02_Mode = FK02Mode.Toksk

            ' Leading and trailing spaces are dropped before the code is pasted into the SQL text.
            PI_TokskCd = Trim(PI_TokskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' Trimmed here and cleared in Finally, so the customer prefix applies to this single
            ' call.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            ' The result record is cleared before anything can fail, so a failed direct lookup
            ' leaves it empty rather than holding the previous customer.
            gusrFK02_Toksk.Initialize()

            ' 得意先マスタを検索に設定

            sqlSELECT = ""
            ' Dialog mode leaves out the SELECT keyword, so gstrFK02_Sql starts at the column
            ' list. Direct mode adds SELECT TK.* so that SetTokskRec finds every customer column
            ' it reads.
            If PI_ShowDisp = False Then
                sqlSELECT = sqlSELECT & "SELECT TK.*, "
            End If
            ' These SEQSK_ aliases repeat the customer row's own name columns; they are not read
            ' from a separate billing row. SetTokskRec reads them in Toksk mode.
            sqlSELECT = sqlSELECT & " TK.TOKSK_KM AS SEQSK_KM, "
            sqlSELECT = sqlSELECT & " TK.TOKSK_NM1 AS SEQSK_NM1, "
            sqlSELECT = sqlSELECT & " TK.TOKSK_NM2 AS SEQSK_NM2, "
            sqlSELECT = sqlSELECT & " TK.TOKSK_RM AS SEQSK_RM, "

            ' The left join keeps customers without an offset supplier, and IsNull gives them an
            ' empty name instead of NULL, which the CStr in SetTokskRec could not convert.
            sqlSELECT = sqlSELECT & " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "

            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M32_TOKSK AS TK "
            sqlSELECT = sqlSELECT & " LEFT JOIN M42_SIRSK AS SK ON "
            ' The join is limited to the current company, so a supplier code that also exists in
            ' another company never matches.
            sqlSELECT = sqlSELECT & " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' "

            ' Each optional condition after WHERE ends in AND, and the company condition always
            ' comes last. The clause therefore never ends on a dangling AND, whatever combination
            ' of conditions is chosen.
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Direct mode matches the code exactly. Doubling single quotes keeps a code such
                ' as O'B inside the string literal as O''B.
                sqlSELECT = sqlSELECT & " TK.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND"
            End If

            ' Concatenating a genmSiyoKbn member writes its numeric value into the text.
            ' SiyoOnTeisi admits in-use and stopped (Siyousi) customers, and SiyoAll adds no
            ' condition.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " TK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " TK.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                sqlSELECT = sqlSELECT & " (TK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " OR TK.SIYO_KBN = " & genmSiyoKbn.Siyousi & ") AND"
            End If
            sqlSELECT = sqlSELECT & " TK.KAISYA_CD = '" & gstrKaiCd & "' "

            ' Dialog path: the query goes to FRM_FK02_001 instead of being run here. In this
            ' branch the function fills no result fields except the office code it presets.
            If PI_ShowDisp Then

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                ' The dialog receives the query fragment through this global, not as a constructor
                ' argument.
                gstrFK02_Sql = sqlSELECT
                ' The office code for a new customer is passed by presetting it on the result
                ' record that was just cleared.
                gusrFK02_Toksk.JIGYOU_CD = PI_JigyouCd
                frmFK02_001 = New FRM_FK02_001
                ' ShowDialog blocks until the dialog closes. The dialog is disposed and the
                ' variable cleared at once, so the Finally block finds Nothing and does not
                ' dispose it a second time.
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                ' Only a True left in gblnFK02_Select counts as a choice. Closing the dialog any
                ' other way falls through to 100.
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    ' Exit Try still runs the Finally block, so on this path too the prefix is
                    ' cleared and the dialog and dataset checks run.
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' The data layer fills dtsREAD and reports its outcome as a Com01Err value;
                ' callers of this function see only the mapped integer.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    ' Inv is treated as a quiet outcome and returns 15 without a message. Any
                    ' other failure keeps -255 and shows the stored message from Finally.
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "得意先マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only the first row is copied, and any further rows are ignored. The current mode
                ' goes along so SetTokskRec reads the Toksk-specific aliases.
                SetTokskRec(dtsREAD.Tables(0).Rows(0), genmFK02_Mode, gusrFK02_Toksk)

                ' Disposed and cleared here so the Finally block sees Nothing and skips a second
                ' dispose.
                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            ' A new StackTrace taken here has this function as frame 0. The message therefore
            ' names the search function that caught the exception, not the method that threw it.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' The text is only stored here. It is shown in Finally after the dialog and dataset
            ' have been released.
            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' Cleared on every exit path, so a prefix set for this search does not leak into the
            ' next customer, billing or site search.
            gusrFK02_TokskCdTop = ""

            ' 検索ダイアログを開放
            Try
                ' Non-Nothing only when ShowDialog, or the line that disposes the dialog after it,
                ' threw before the variable could be cleared.
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                ' Non-Nothing only when the read or the row copy threw or returned early; the
                ' success path already cleared it.
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' At most one message box per call, and only for read failures or exceptions; Inv and
            ' cancel stay silent.
            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function
    ''' <summary>請求先コードを検索します </summary>
    ''' <param name="PI_SeqskCd">請求先コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <param name="PI_JigyouCd">新規得意先コードの場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Seqsk(ByVal PI_SeqskCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                            Optional ByVal PI_JigyouCd As String = "") _
                                            As Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            ' Seqsk mode makes SetTokskRec take the billing fields from the row's own TOKSK_
            ' columns. It needs that mode because this query selects no SEQSK_ name aliases.
            genmFK02_Mode = FK02Mode.Seqsk

            PI_SeqskCd = Trim(PI_SeqskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' This function shares the customer prefix field with FK02_Search_Toksk, and both
            ' clear it when done.
            gusrFK02_TokskCdTop = Trim(gusrFK02_TokskCdTop)

            ' The billing result has its own record, so this search never overwrites
            ' gusrFK02_Toksk.
            gusrFK02_Seqsk.Initialize()

            ' 得意先マスタを検索に設定

            sqlSELECT = ""
            ' As in the customer search, SELECT appears only on the direct path; the dialog gets
            ' the text from the column list on.
            If PI_ShowDisp = False Then
                sqlSELECT = sqlSELECT & "SELECT TK.*, "
            End If

            ' Only the offset supplier name is added on top of TK.*. In dialog mode this alias is
            ' the entire column list handed over.
            sqlSELECT = sqlSELECT & " IsNull(SK.SIRSK_RM, '') AS SOUSAI_SIRSK_RM "

            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M32_TOKSK AS TK "
            sqlSELECT = sqlSELECT & " LEFT JOIN M42_SIRSK AS SK ON "
            sqlSELECT = sqlSELECT & " SK.SIRSK_CD = TK.SOUSAI_SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & "WHERE"

            ' 請求先の場合は 親FLが1
            sqlSELECT = sqlSELECT & " TK.OYA_FL = " & genmOyaFl.Oya & " AND"

            If PI_ShowDisp Then
            Else
                ' A billing destination is a parent-flagged customer whose SEQSK_CD equals the
                ' requested code; the filter compares SEQSK_CD, not TOKSK_CD. Example: code B01
                ' finds the parent row carrying SEQSK_CD B01.
                sqlSELECT = sqlSELECT & " TK.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND"
            End If

            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " TK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " TK.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                ' Same usage mapping as the customer search: SiyoOnTeisi keeps in-use and stopped
                ' rows.
                sqlSELECT = sqlSELECT & " (TK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " OR TK.SIYO_KBN = " & genmSiyoKbn.Siyousi & ") AND"
            End If
            sqlSELECT = sqlSELECT & " TK.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The office code reaches the dialog on the billing record, just as the customer
                ' search uses its own record.
                gusrFK02_Seqsk.JIGYOU_CD = PI_JigyouCd
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Same read and status mapping as the customer search, but a failure message names
                ' the billing reference so the two cases can be told apart.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "得意先マスタの読み込みに失敗しました。（請求先参照）"
                    End If
                    Exit Try
                End If

                ' Mode Seqsk sends the row's own codes and names into the SEQSK_ fields of
                ' gusrFK02_Seqsk.
                SetTokskRec(dtsREAD.Tables(0).Rows(0), genmFK02_Mode, gusrFK02_Seqsk)

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' Clears the customer prefix that the customer and billing dialogs share.
            gusrFK02_TokskCdTop = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>現場コードを検索します </summary>
    ''' <param name="PI_TokskCd">得意先コード（前方一致）</param>
    ''' <param name="PI_GenbaCd">現場コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    Public Function FK02_Search_Genba(ByVal PI_TokskCd As String, _
                                            ByVal PI_GenbaCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As _
                                            Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            ' The mode is recorded before the early exit below, so even a rejected call changes
            ' genmFK02_Mode.
            genmFK02_Mode = FK02Mode.Genba

            PI_TokskCd = Trim(PI_TokskCd)
            PI_GenbaCd = Trim(PI_GenbaCd)

            ' A site belongs to a customer, so an empty customer code is treated as a caller
            ' error. A plain message box appears and the function returns -255 without querying;
            ' Finally adds no second box because strERR_MSG is still empty.
            If PI_TokskCd = "" Then
                MessageBox.Show("システムエラー：得意先コードを指定してください")
                Exit Try
            End If

            ' Reached only with a customer code, so the early exit above leaves the previous site
            ' result in place.
            gusrFK02_Genba.Initialize()

            ' 現場マスタ検索に設定

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                ' Dialog mode omits SELECT and both code filters. The customer code reaches the
                ' dialog through gusrFK02_Genba.TOKSK_CD instead of the WHERE clause.
                sqlSELECT = sqlSELECT & "SELECT GE.* "
            End If
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M33_GENBA AS GE "

            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Direct mode needs both keys, because site codes are looked up per customer: site
                ' G01 of customer C01 is a different row from G01 of C02.
                sqlSELECT = sqlSELECT & " GE.TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND"
                sqlSELECT = sqlSELECT & " GE.GENBA_CD = '" & Replace(PI_GenbaCd, "'", "''") & "' AND"
            End If

            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " GE.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " GE.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                ' Site rows support the in-use-or-stopped filter like customers do.
                sqlSELECT = sqlSELECT & " (GE.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " OR GE.SIYO_KBN = " & genmSiyoKbn.Siyousi & ") AND"
            End If
            sqlSELECT = sqlSELECT & " GE.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' Presets the owning customer on the cleared record for the dialog; SetGenbaRec is
                ' not involved on this path.
                gusrFK02_Genba.TOKSK_CD = PI_TokskCd
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' PI_TokskCd cannot be empty here after the earlier check, so in practice this
                ' returns 15 for an empty site code without running the query. That is the same
                ' value the data layer's Inv produces.
                If PI_TokskCd = "" OrElse PI_GenbaCd = "" Then
                    rtn = 15
                    Exit Try
                End If

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "現場マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only the first row is mapped, and the customer code is not copied; see
                ' SetGenbaRec.
                SetGenbaRec(dtsREAD.Tables(0).Rows(0), gusrFK02_Genba)

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' Clears the customer prefix even on this path, so a prefix set for a customer search
            ' does not survive a site search.
            gusrFK02_TokskCdTop = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Copies one customer row into PO_TokskRec after resetting it. The row must carry every column
    ''' read here, as produced by SELECT TK.* plus the aliases of FK02_Search_Toksk or
    ''' FK02_Search_Seqsk; a missing column, or a DBNull inside CStr, throws. PO_TokskRec is ByRef,
    ''' so a module-level structure passed in is filled in place instead of a copy.
    ''' </summary>
    Public Sub SetTokskRec(ByRef PI_dtRow As Data.DataRow, PI_Mode As FK02Mode, ByRef PO_TokskRec As gtypToksk_Rec)

        ' Reset first. If a later line throws partway, the record is left partly filled on top of
        ' these defaults.
        PO_TokskRec.Initialize()

        PO_TokskRec.TOKSK_CD = CStr(PI_dtRow.Item("TOKSK_CD")).Trim()    ' 客先コード
        PO_TokskRec.TOKSK_NM1 = CStr(PI_dtRow.Item("TOKSK_NM1")).Trim()    ' 客先名称１
        PO_TokskRec.TOKSK_NM2 = CStr(PI_dtRow.Item("TOKSK_NM2")).Trim()    ' 客先名称２
        PO_TokskRec.KEISYO_NM = CStr(PI_dtRow.Item("KEISYO_NM")).Trim()    ' 敬称名
        PO_TokskRec.TOKSK_RM = CStr(PI_dtRow.Item("TOKSK_RM")).Trim()    ' 客先略名
        ' The customer's phone and address come from the generic TELNO and ADR1 columns of the
        ' customer table.
        PO_TokskRec.TOKSK_TELNO = CStr(PI_dtRow.Item("TELNO")).Trim()    ' 客先電話
        PO_TokskRec.TOKSK_ADR1 = CStr(PI_dtRow.Item("ADR1")).Trim()    ' 客先住所１
        PO_TokskRec.JIGYOU_CD = CStr(PI_dtRow.Item("JIGYOU_CD")).Trim()    ' 事業所コード
        PO_TokskRec.EIG_TNT_CD = CStr(PI_dtRow.Item("EIG_TNT_CD")).Trim()    ' 営業担当コード
        PO_TokskRec.GOTANTOU = CStr(PI_dtRow.Item("GOTANTOU")).Trim()    ' 御担当名
        PO_TokskRec.TOKSK_SYUBETU = CStr(PI_dtRow.Item("TOKSK_SYUBETU")).Trim()    ' 客先種別

        ' Toksk mode reads SEQSK_CD from the table and the names from the SEQSK_ aliases, which
        ' are the customer's own name columns. Example: customer C01 whose SEQSK_CD is B01 yields
        ' SEQSK_CD B01 together with C01's names.
        If PI_Mode = FK02Mode.Toksk Then

            PO_TokskRec.SEQSK_CD = CStr(PI_dtRow.Item("SEQSK_CD")).Trim()    ' 請求先コード
            PO_TokskRec.SEQSK_NM1 = CStr(PI_dtRow.Item("SEQSK_NM1")).Trim()    ' 請求先名称１
            PO_TokskRec.SEQSK_NM2 = CStr(PI_dtRow.Item("SEQSK_NM2")).Trim()    ' 請求先名称２
            PO_TokskRec.SEQSK_RM = CStr(PI_dtRow.Item("SEQSK_RM")).Trim()    ' 請求先略名

        Else

            ' Any other mode treats the row itself as the billing destination, so code and names
            ' all come from its TOKSK_ columns. FK02_Search_Seqsk relies on this, because its
            ' query has no SEQSK_ aliases.
            PO_TokskRec.SEQSK_CD = CStr(PI_dtRow.Item("TOKSK_CD")).Trim()    ' 請求先コード
            PO_TokskRec.SEQSK_NM1 = CStr(PI_dtRow.Item("TOKSK_NM1")).Trim()    ' 請求先名称１
            PO_TokskRec.SEQSK_NM2 = CStr(PI_dtRow.Item("TOKSK_NM2")).Trim()    ' 請求先名称２
            PO_TokskRec.SEQSK_RM = CStr(PI_dtRow.Item("TOKSK_RM")).Trim()    ' 請求先略名

        End If

        ' Enum and numeric fields are assigned from Object without explicit conversion, relying on
        ' implicit narrowing. The column values must be numbers and not DBNull.
        PO_TokskRec.SIME_TYPE = PI_dtRow.Item("SIME_TYPE")    ' 締日種類
        PO_TokskRec.KAISYU_CD_TUDO = CStr(PI_dtRow.Item("KAISYU_CD_TUDO")).Trim()        ' 通常_回収方法
        PO_TokskRec.SIME_YMD1 = PI_dtRow.Item("SIME_YMD1")        ' 締日１
        PO_TokskRec.KAISYU_CD1 = CStr(PI_dtRow.Item("KAISYU_CD1")).Trim()        ' 毎月１_回収方法
        PO_TokskRec.CHUKET_MD = CStr(PI_dtRow.Item("CHUKET_MD")).Trim()        ' 中決め回収年月
        PO_TokskRec.CHUKET_KAISYU_CD = CStr(PI_dtRow.Item("CHUKET_KAISYU_CD")).Trim()        ' 中決め回収方法
        PO_TokskRec.HONKET_MD = CStr(PI_dtRow.Item("HONKET_MD")).Trim()        ' 本決め回収年月
        PO_TokskRec.HONKET_KAISYU_CD = CStr(PI_dtRow.Item("HONKET_KAISYU_CD")).Trim()        ' 本決め回収方法
        PO_TokskRec.YAYOI_HJO = CStr(PI_dtRow.Item("YAYOI_HJO")).Trim()    ' 弥生補助科目
        PO_TokskRec.BUGYO_TORISK = CStr(PI_dtRow.Item("BUGYO_TORISK")).Trim()    ' 部課取引先
        PO_TokskRec.YSN_T_DAY = CStr(PI_dtRow.Item("YSN_T_DAY")).Trim()    ' 与信登録日
        PO_TokskRec.YSN_T_GAK = PI_dtRow.Item("YSN_T_GAK")    ' 与信登録額
        PO_TokskRec.YSN_R_DAY = CStr(PI_dtRow.Item("YSN_R_DAY")).Trim()    ' 与信改定日
        PO_TokskRec.YSN_R_GAK = PI_dtRow.Item("YSN_R_GAK")    ' 与信改定額
        PO_TokskRec.TKA_SYURUI = PI_dtRow.Item("TKA_SYURUI")    ' 標準売上種類
        PO_TokskRec.TKA_KAKE_RATE = PI_dtRow.Item("TKA_KAKE_RATE")    ' 標準売上掛率
        PO_TokskRec.TKA_SYURUI_RENT = PI_dtRow.Item("TKA_SYURUI_RENT")    ' 標準売上種類
        PO_TokskRec.TKA_KAKE_RATE_RENT = PI_dtRow.Item("TKA_KAKE_RATE_RENT")    ' 標準売上掛率
        PO_TokskRec.KNG_HSU_FL = PI_dtRow.Item("KNG_HSU_FL")    ' 金額端数処理
        PO_TokskRec.TAX_HSU_FL = PI_dtRow.Item("TAX_HSU_FL")    ' 消費税端数処理
        PO_TokskRec.TAX_PROC_FL = PI_dtRow.Item("TAX_PROC_FL")    ' 税計算区分
        PO_TokskRec.TAX_GENBA_BETU = PI_dtRow.Item("TAX_GENBA_BETU")
        PO_TokskRec.NHN_PRN_FL = PI_dtRow.Item("NHN_PRN_FL")    ' 納品書単位印刷区分
        PO_TokskRec.NHNSEQ_PRN_FL = PI_dtRow.Item("NHNSEQ_PRN_FL")    ' 納品書請求単位印刷区分
        PO_TokskRec.HIKITORI_PRN_FL = PI_dtRow.Item("HIKITORI_PRN_FL")    ' 引取表紙印刷
        PO_TokskRec.KENSYU_PRN_FL = PI_dtRow.Item("KENSYU_PRN_FL")    ' 検収書単位印刷区分
        ' The offset supplier code comes from the customer table itself; its name is the IsNull
        ' alias both customer queries add.
        PO_TokskRec.SOUSAI_SIRSK_CD = CStr(PI_dtRow.Item("SOUSAI_SIRSK_CD")).Trim()    ' 相殺仕入先コード
        PO_TokskRec.SOUSAI_SIRSK_RM = CStr(PI_dtRow.Item("SOUSAI_SIRSK_RM")).Trim()    ' 相殺仕入先名称
        PO_TokskRec.SIYO_KBN = PI_dtRow.Item("SIYO_KBN")        ' 使用区分
        PO_TokskRec.CNTER = PI_dtRow.Item("CNTER")

    End Sub

    ''' <summary>
    ''' Copies one site row into PO_GenbaRec after resetting it. The phone number comes from column
    ''' TEL1. TOKSK_CD is not read, so a customer code the caller set on the record is wiped by the
    ''' reset and stays empty.
    ''' </summary>
    Public Sub SetGenbaRec(ByRef PI_dtRow As Data.DataRow, ByRef PO_GenbaRec As gtypGenba_Rec)

        PO_GenbaRec.Initialize()

        PO_GenbaRec.GENBA_CD = CStr(PI_dtRow.Item("GENBA_CD")).Trim()    ' 現場コード
        PO_GenbaRec.GENBA_NM1 = CStr(PI_dtRow.Item("GENBA_NM1")).Trim()    ' 現場名称１
        PO_GenbaRec.GENBA_NM2 = CStr(PI_dtRow.Item("GENBA_NM2")).Trim()    ' 現場名称２
        PO_GenbaRec.GENBA_RM = CStr(PI_dtRow.Item("GENBA_RM")).Trim()    ' 現場略名
        PO_GenbaRec.TELNO = CStr(PI_dtRow.Item("TEL1")).Trim()    ' 電話番号
        PO_GenbaRec.POST_NO = CStr(PI_dtRow.Item("POST_NO")).Trim()    ' 郵便番号
        PO_GenbaRec.ADR1 = CStr(PI_dtRow.Item("ADR1")).Trim()    ' 住所１
        PO_GenbaRec.ADR2 = CStr(PI_dtRow.Item("ADR2")).Trim()    ' 住所２
        PO_GenbaRec.GOTANTOU = CStr(PI_dtRow.Item("GOTANTOU")).Trim()    ' 御担当
        ' Implicit conversion from the row's number to genmSiyoKbn; DBNull would throw.
        PO_GenbaRec.SIYO_KBN = PI_dtRow.Item("SIYO_KBN")    ' 使用区分

    End Sub

    ''' <summary>仕入先コードを検索します </summary>
    ''' <param name="PI_SirskCd">仕入先コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <param name="PI_JigyouCd">新規得意先コードの場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Sirsk(ByVal PI_SirskCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                            Optional ByVal PI_JigyouCd As String = "") As _
                                            Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            ' Sirsk mode tells SetSirskRec to read the SIHSK_ aliases that only this query
            ' supplies.
            genmFK02_Mode = FK02Mode.Sirsk

            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' Shared with the payee search; both trim it here and clear it in Finally.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            gusrFK02_Sirsk.Initialize()

            ' 仕入先マスタを検索に設定

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                ' SK is the supplier itself; HR is a second reference to the same table, standing
                ' for the supplier's payee.
                sqlSELECT = sqlSELECT & "SELECT SK.*, "
            End If
            ' Payee names come from the HR row. The customer search differs here: its SEQSK_
            ' aliases repeat the customer's own names.
            sqlSELECT = sqlSELECT & " HR.SIRSK_KM AS SIHSK_KM, "
            sqlSELECT = sqlSELECT & " HR.SIRSK_NM1 AS SIHSK_NM1, "
            sqlSELECT = sqlSELECT & " HR.SIRSK_NM2 AS SIHSK_NM2, "
            sqlSELECT = sqlSELECT & " HR.SIRSK_RM AS SIHSK_RM, "
            sqlSELECT = sqlSELECT & " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M42_SIRSK AS SK "
            ' Inner join: a supplier whose SIHSK_CD has no matching supplier row in this company
            ' is not returned at all, in the dialog or by direct lookup. Example: supplier S01
            ' with SIHSK_CD S99 and no S99 row gives no result.
            sqlSELECT = sqlSELECT & " INNER JOIN M42_SIRSK AS HR ON "
            sqlSELECT = sqlSELECT & " HR.SIRSK_CD = SK.SIHSK_CD AND HR.KAISYA_CD = '" & gstrKaiCd & "' "
            ' The left join keeps suppliers without an offset customer, and IsNull turns the
            ' missing name into an empty string for SetSirskRec.
            sqlSELECT = sqlSELECT & " LEFT JOIN M32_TOKSK AS TK ON "
            sqlSELECT = sqlSELECT & " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact match on the supplier's own code, with embedded quotes doubled.
                sqlSELECT = sqlSELECT & " SK.SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND"
            End If

            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " SK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " SK.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                ' SiyoOnTeisi keeps in-use and stopped suppliers; SiyoAll adds nothing.
                sqlSELECT = sqlSELECT & " (SK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " OR SK.SIYO_KBN = " & genmSiyoKbn.Siyousi & ") AND"
            End If
            sqlSELECT = sqlSELECT & " SK.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' Office code for a new supplier, carried to the dialog on the cleared record.
                gusrFK02_Sirsk.JIGYOU_CD = PI_JigyouCd
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read. Inv returns 15 quietly, and other failures set the message shown in
                ' Finally.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "仕入先マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' The current mode is Sirsk, so the payee fields are taken from HR through the
                ' aliases.
                SetSirskRec(dtsREAD.Tables(0).Rows(0), genmFK02_Mode, gusrFK02_Sirsk)

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' The supplier prefix is single-use and is cleared here whatever happened above.
            gusrFK02_SirskCdTop = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>支払先コードを検索します </summary>
    ''' <param name="PI_SihskCd">支払先コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <param name="PI_JigyouCd">新規得意先コードの場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Sihsk(ByVal PI_SihskCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                            Optional ByVal PI_JigyouCd As String = "") As _
                                            Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            ' Sihsk mode makes SetSirskRec copy the row's own code and names into the SIHSK_
            ' fields, since this query has no SIHSK_ aliases.
            genmFK02_Mode = FK02Mode.Sihsk

            PI_SihskCd = Trim(PI_SihskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' This function uses the supplier prefix field rather than a separate payee prefix.
            gusrFK02_SirskCdTop = Trim(gusrFK02_SirskCdTop)

            gusrFK02_Sihsk.Initialize()

            ' 仕入先マスタを検索に設定

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                sqlSELECT = sqlSELECT & "SELECT SK.*, "
            End If
            ' Only the offset customer name is added. No payee join is needed because the row
            ' found is the payee itself.
            sqlSELECT = sqlSELECT & " IsNull(TK.TOKSK_RM, '') AS SOUSAI_TOKSK_RM "
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M42_SIRSK AS SK "
            sqlSELECT = sqlSELECT & " LEFT JOIN M32_TOKSK AS TK ON "
            sqlSELECT = sqlSELECT & " TK.TOKSK_CD = SK.SOUSAI_TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & "WHERE"

            ' 支払先の場合は 親FLが1
            sqlSELECT = sqlSELECT & " SK.OYA_FL = " & genmOyaFl.Oya & " AND"

            If PI_ShowDisp Then
            Else
                ' A payee is a parent-flagged supplier row found by its own SIRSK_CD. The billing
                ' search differs here, since it filters on SEQSK_CD.
                sqlSELECT = sqlSELECT & " SK.SIRSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND"
            End If

            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " SK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " SK.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOnTeisi Then
                sqlSELECT = sqlSELECT & " (SK.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " OR SK.SIYO_KBN = " & genmSiyoKbn.Siyousi & ") AND"
            End If
            sqlSELECT = sqlSELECT & " SK.KAISYA_CD = '" & gstrKaiCd & "' "


            If PI_ShowDisp Then

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' Office code for the dialog, preset on the payee record after its reset.
                gusrFK02_Sihsk.JIGYOU_CD = PI_JigyouCd
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "仕入先マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Fills gusrFK02_Sihsk and leaves the last supplier result untouched.
                SetSirskRec(dtsREAD.Tables(0).Rows(0), genmFK02_Mode, gusrFK02_Sihsk)

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' Clears the shared supplier prefix on every exit.
            gusrFK02_SirskCdTop = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function
    ''' <summary>
    ''' Copies one supplier row into PO_SirskRec after resetting it. In Sirsk mode the payee code is
    ''' the row's SIHSK_CD and the names come from the SIHSK_ aliases; in any other mode the row is
    ''' its own payee. Example: supplier S01 paid through S05 gives SIHSK_CD S05 and S05's names in
    ''' Sirsk mode, while a payee lookup of S05 gives S05 and its own names.
    ''' </summary>
    Public Sub SetSirskRec(ByRef PI_dtRow As Data.DataRow, PI_Mode As FK02Mode, ByRef PO_SirskRec As gtypSirsk_Rec)

        PO_SirskRec.Initialize()

        PO_SirskRec.SIRSK_CD = CStr(PI_dtRow.Item("SIRSK_CD")).Trim 'SIREFSK
        PO_SirskRec.SIRSK_NM1 = CStr(PI_dtRow.Item("SIRSK_NM1")).Trim 'SIREFSK
        PO_SirskRec.SIRSK_NM2 = CStr(PI_dtRow.Item("SIRSK_NM2")).Trim 'SIREFSK
        PO_SirskRec.SIRSK_RM = CStr(PI_dtRow.Item("SIRSK_RM")).Trim 'SIREFSK
        PO_SirskRec.JIGYOU_CD = CStr(PI_dtRow.Item("JIGYOU_CD")).Trim 'SIREFSK
        PO_SirskRec.EIG_TNT_CD = CStr(PI_dtRow.Item("EIG_TNT_CD")).Trim 'SIREFSK
        PO_SirskRec.SIRSK_SYUBETU = CStr(PI_dtRow.Item("SIRSK_SYUBETU")).Trim 'SIREFSK
        ' The mode must match the query that produced the row. A Sirsk-mode call on a payee-query
        ' row would look for SIHSK_NM1, which that query does not return.
        If PI_Mode = FK02Mode.Sirsk Then
            PO_SirskRec.SIHSK_CD = CStr(PI_dtRow.Item("SIHSK_CD")).Trim 'SIREFSK
            PO_SirskRec.SIHSK_NM1 = CStr(PI_dtRow.Item("SIHSK_NM1")).Trim 'SIREFSK
            PO_SirskRec.SIHSK_NM2 = CStr(PI_dtRow.Item("SIHSK_NM2")).Trim 'SIREFSK
            PO_SirskRec.SIHSK_RM = CStr(PI_dtRow.Item("SIHSK_RM")).Trim 'SIREFSK
        Else
            PO_SirskRec.SIHSK_CD = CStr(PI_dtRow.Item("SIRSK_CD")).Trim 'SIREFSK
            PO_SirskRec.SIHSK_NM1 = CStr(PI_dtRow.Item("SIRSK_NM1")).Trim 'SIREFSK
            PO_SirskRec.SIHSK_NM2 = CStr(PI_dtRow.Item("SIRSK_NM2")).Trim 'SIREFSK
            PO_SirskRec.SIHSK_RM = CStr(PI_dtRow.Item("SIRSK_RM")).Trim 'SIREFSK
        End If
        PO_SirskRec.GOTANTOU = CStr(PI_dtRow.Item("GOTANTOU")).Trim 'SIREFSK
        ' SIME_TYPE and SIME_YMD1 convert implicitly from the row's numbers; DBNull would throw.
        PO_SirskRec.SIME_TYPE = PI_dtRow.Item("SIME_TYPE") 'SMSTJNT
        PO_SirskRec.KAISYU_CD_TUDO = CStr(PI_dtRow.Item("KAISYU_CD_TUDO")).Trim 'SMSTJNT
        PO_SirskRec.SIME_YMD1 = PI_dtRow.Item("SIME_YMD1") 'SMSTJNT
        PO_SirskRec.KAISYU_CD1 = CStr(PI_dtRow.Item("KAISYU_CD1")).Trim 'SMSTJNT
        PO_SirskRec.CHUKET_MD = CStr(PI_dtRow.Item("CHUKET_MD")).Trim 'SMSTJNT
        PO_SirskRec.CHUKET_KAISYU_CD = CStr(PI_dtRow.Item("CHUKET_KAISYU_CD")).Trim 'SMSTJNT
        PO_SirskRec.HONKET_MD = CStr(PI_dtRow.Item("HONKET_MD")).Trim 'SMSTJNT
        PO_SirskRec.HONKET_KAISYU_CD = CStr(PI_dtRow.Item("HONKET_KAISYU_CD")).Trim 'SMSTJNT
        PO_SirskRec.YAYOI_HJO = CStr(PI_dtRow.Item("YAYOI_HJO")).Trim 'SMSTJNT
        PO_SirskRec.BUGYO_TORISK = CStr(PI_dtRow.Item("BUGYO_TORISK")).Trim 'SMSTJNT
        ' The offset customer code comes from the table; its name comes from the left join that
        ' both supplier queries add.
        PO_SirskRec.SOUSAI_TOKSK_CD = CStr(PI_dtRow.Item("SOUSAI_TOKSK_CD")).Trim 'SMSTJNT
        PO_SirskRec.SOUSAI_TOKSK_RM = CStr(PI_dtRow.Item("SOUSAI_TOKSK_RM")).Trim 'SMSTJNT
    End Sub

    ''' <summary>納入先コードを検索します </summary>
    ''' <param name="PI_TokskCd">得意先コード</param>
    ''' <param name="PI_NounyuCd">納入先コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <param name="PI_JigyouCd">新規得意先コードの場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Nounyusaki(ByVal PI_TokskCd As String, _
                                            ByVal PI_NounyuCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                            Optional ByVal PI_JigyouCd As String = "") As _
                                            Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_TokskCd = Trim(PI_TokskCd)
            PI_NounyuCd = Trim(PI_NounyuCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            ' The delivery-destination prefix is trimmed here and cleared in Finally, so it
            ' applies to this call only.
            gusrFK02_NounyuCdTop = Trim(gusrFK02_NounyuCdTop)

            ' Cleared before querying, so a failed direct lookup leaves no previous destination
            ' behind.
            gusrFK02_Nounyu.Initialize()

            ' 納入先マスタを検索に設定

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                ' Dialog mode again omits SELECT. The column list is explicit, so direct mode
                ' returns exactly the fields copied below.
                sqlSELECT = sqlSELECT & "SELECT"
            End If
            sqlSELECT = sqlSELECT & " NN.NOUNYU_CD,"
            sqlSELECT = sqlSELECT & " NN.NOUNYU_KM,"
            sqlSELECT = sqlSELECT & " NN.NOUNYU_NM1,"
            sqlSELECT = sqlSELECT & " NN.NOUNYU_NM2,"
            sqlSELECT = sqlSELECT & " NN.NOUNYU_RM,"
            sqlSELECT = sqlSELECT & " NN.POST_NO,"
            sqlSELECT = sqlSELECT & " NN.ADR1,"
            sqlSELECT = sqlSELECT & " NN.ADR2,"
            sqlSELECT = sqlSELECT & " NN.TELNO,"
            sqlSELECT = sqlSELECT & " NN.FAXNO,"
            sqlSELECT = sqlSELECT & " NN.JIGYOU_CD "
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M34_NOUNYUSAKI AS NN "

            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact match on the destination code within the current company.
                sqlSELECT = sqlSELECT & " NN.NOUNYU_CD = '" & Replace(PI_NounyuCd, "'", "''") & "' AND"
            End If

            ' Only SiyoOn and SiyoOff filter here; SiyoOnTeisi and SiyoAll both return rows of
            ' every usage state.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " NN.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " NN.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            End If
            sqlSELECT = sqlSELECT & " NN.KAISYA_CD = '" & gstrKaiCd & "' "


            If PI_ShowDisp Then

                ' The mode is recorded only on the dialog path. A direct lookup leaves
                ' genmFK02_Mode as the previous search set it.
                genmFK02_Mode = FK02Mode.Nounyu

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' Office code for a new destination, preset on the cleared record before the
                ' dialog opens.
                gusrFK02_Nounyu.JIGYOU_CD = PI_JigyouCd
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual mapping: Inv gives 15, and other failures produce the
                ' message box.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "納入先マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Fields are copied inline rather than by a helper, and each CStr needs a non-null
                ' column value.
                gusrFK02_Nounyu.NOUNYU_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("NOUNYU_CD")).Trim
                gusrFK02_Nounyu.NOUNYU_NM1 = CStr(dtsREAD.Tables(0).Rows(0).Item("NOUNYU_NM1")).Trim
                gusrFK02_Nounyu.NOUNYU_NM2 = CStr(dtsREAD.Tables(0).Rows(0).Item("NOUNYU_NM2")).Trim
                gusrFK02_Nounyu.NOUNYU_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("NOUNYU_RM")).Trim
                gusrFK02_Nounyu.POST_NO = CStr(dtsREAD.Tables(0).Rows(0).Item("POST_NO")).Trim
                gusrFK02_Nounyu.FAXNO = CStr(dtsREAD.Tables(0).Rows(0).Item("FAXNO")).Trim
                gusrFK02_Nounyu.ADR1 = CStr(dtsREAD.Tables(0).Rows(0).Item("ADR1")).Trim
                gusrFK02_Nounyu.ADR2 = CStr(dtsREAD.Tables(0).Rows(0).Item("ADR2")).Trim
                gusrFK02_Nounyu.TELNO = CStr(dtsREAD.Tables(0).Rows(0).Item("TELNO")).Trim
                ' The office code read here replaces any value the dialog path would have preset.
                gusrFK02_Nounyu.JIGYOU_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' Clears the delivery-destination prefix whatever the outcome.
            gusrFK02_NounyuCdTop = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>商品コードを検索します </summary>
    ''' <param name="PI_HinCd">商品コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Hin(ByVal PI_HinCd As String, ByVal PI_ShowDisp As Boolean, ByVal PI_Cond As gtypSearchCondHin,
                                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
        ' Stores the conditions in the module field that the main overload reads, then delegates.
        ' The stored conditions outlive the call and apply to later searches that do not pass
        ' their own.
        gusrFK02_SearchCondHin = PI_Cond
        Return FK02_Search_Hin(PI_HinCd, PI_ShowDisp, PI_SiyoKbnCond)
    End Function

    ''' <summary>
    ''' Builds the product query with classification names, product-type fields, an optional
    ''' print-name column and the customer and supplier short names. Without a condition argument it
    ''' reuses whatever gusrFK02_SearchCondHin holds from the last call, after trimming.
    ''' </summary>
    Public Function FK02_Search_Hin(ByVal PI_HinCd As String, _
                                            ByVal PI_ShowDisp As Boolean, _
                                            Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As _
                                            Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_HinCd = Trim(PI_HinCd)

            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)
            ' TrimVal also turns a never-initialized condition record into one with All filters,
            ' so the condition checks below never see Nothing codes.
            gusrFK02_SearchCondHin.TrimVal()

            ' 商品マスタを検索に設定

            gusrFK02_Hin.Initialize()

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                ' Dialog mode starts at the column list, without SELECT, like the other
                ' FRM_FK02_001 searches.
                sqlSELECT = sqlSELECT & "SELECT"
            End If
            ' These three columns are listed ahead of HN.* so they come first in the result, and
            ' HN.* repeats them.
            sqlSELECT = sqlSELECT & " HN.HIN_CD, HN.HIN_KM, HN.HIN_NM, "
            sqlSELECT = sqlSELECT & " HN.*,"

            ' ISNULL gives an empty name for products whose classification codes have no master
            ' row, so SetHinRec can CStr it.
            sqlSELECT = sqlSELECT & " ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1,"
            sqlSELECT = sqlSELECT & " ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2,"
            sqlSELECT = sqlSELECT & " ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3,"

            sqlSELECT = sqlSELECT & " ISNULL(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM,"
            ' A missing product type yields HIN_SYU_BNR 0 rather than NULL, which the enum
            ' assignment in SetHinRec could not take.
            sqlSELECT = sqlSELECT & " ISNULL(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR,"

            ' The If/ElseIf order here must match the join choice further down; otherwise the
            ' SELECT would name an M09 or M10 alias with no join behind it. Both columns always
            ' exist, as empty strings when not joined, so SetHinRec reads them unconditionally.
            If gusrFK02_HinOutTokskCd <> "" Then
                sqlSELECT = sqlSELECT & " ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,"
                sqlSELECT = sqlSELECT & " '' AS M10_HIN_NM,"
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                sqlSELECT = sqlSELECT & " '' AS M09_HIN_NM,"
                sqlSELECT = sqlSELECT & " ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,"
            Else
                sqlSELECT = sqlSELECT & " '' AS M09_HIN_NM,"
                sqlSELECT = sqlSELECT & " '' AS M10_HIN_NM,"
            End If

            ' A missing customer or supplier gives a single space, which SetHinRec trims to an
            ' empty string.
            sqlSELECT = sqlSELECT & " ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,"
            sqlSELECT = sqlSELECT & " ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM "
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M52_HIN AS HN "

            sqlSELECT = sqlSELECT & " LEFT JOIN M51_HIN_BNR AS HNB1 ON "
            ' HIN_BNR_KBN selects the level within M51_HIN_BNR; level 1 is matched on its own code
            ' alone.
            sqlSELECT = sqlSELECT & " HNB1.HIN_BNR_KBN = '1' AND"
            sqlSELECT = sqlSELECT & " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND "
            sqlSELECT = sqlSELECT & " HNB1.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & " LEFT JOIN M51_HIN_BNR AS HNB2 ON "
            sqlSELECT = sqlSELECT & " HNB2.HIN_BNR_KBN = '2' AND"
            ' Level-2 rows are keyed by their level-1 parent as well as their own code. Example: a
            ' product with CD1 A and CD2 01 matches only the level-2 row (A, 01), not (B, 01).
            sqlSELECT = sqlSELECT & " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND "
            sqlSELECT = sqlSELECT & " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND "
            sqlSELECT = sqlSELECT & " HNB2.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & " LEFT JOIN M51_HIN_BNR AS HNB3 ON "
            sqlSELECT = sqlSELECT & " HNB3.HIN_BNR_KBN = '3' AND"
            ' Level-3 rows need both parent codes plus their own code to match.
            sqlSELECT = sqlSELECT & " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND "
            sqlSELECT = sqlSELECT & " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND "
            sqlSELECT = sqlSELECT & " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND "
            sqlSELECT = sqlSELECT & " HNB3.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & " LEFT JOIN M62_HIN_SYU AS HNS ON "
            sqlSELECT = sqlSELECT & " HNS.HIN_SYU_CD = HN.HIN_SYU_CD AND "
            sqlSELECT = sqlSELECT & " HNS.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & " LEFT JOIN M32_TOKSK AS TK ON "
            sqlSELECT = sqlSELECT & " TK.TOKSK_CD = HN.TOKSK_CD AND"
            sqlSELECT = sqlSELECT & " TK.KAISYA_CD = '" & gstrKaiCd & "' "

            sqlSELECT = sqlSELECT & " LEFT JOIN M42_SIRSK AS SR ON "
            sqlSELECT = sqlSELECT & " SR.SIRSK_CD = HN.SIRSK_CD AND "
            sqlSELECT = sqlSELECT & " SR.KAISYA_CD = '" & gstrKaiCd & "' "

            If gusrFK02_HinOutTokskCd <> "" Then
                sqlSELECT = sqlSELECT & " LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON "
                ' The customer code is fixed in the join condition, so every product row gets that
                ' customer's print name or none. The left join keeps products without one.
                sqlSELECT = sqlSELECT & " M09.TOKSK_CD = '" & Replace(gusrFK02_HinOutTokskCd, "'", "''") & "' AND "
                sqlSELECT = sqlSELECT & " M09.HIN_CD = HN.HIN_CD AND "
                sqlSELECT = sqlSELECT & " M09.KAISYA_CD = '" & gstrKaiCd & "' "
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                sqlSELECT = sqlSELECT & " LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON "
                ' Same pattern for the supplier's print names, used only when no customer code was
                ' given.
                sqlSELECT = sqlSELECT & " M10.SIRSK_CD = '" & Replace(gusrFK02_HinOutSirskCd, "'", "''") & "' AND "
                sqlSELECT = sqlSELECT & " M10.HIN_CD = HN.HIN_CD AND "
                sqlSELECT = sqlSELECT & " M10.KAISYA_CD = '" & gstrKaiCd & "' "
            End If

            sqlSELECT = sqlSELECT & "WHERE "

            If PI_ShowDisp Then
            Else
                ' Exact product code for direct mode; the dialog path searches all products.
                sqlSELECT = sqlSELECT & " HN.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND"
            End If

            ' Only SiyoOn and SiyoOff filter products; SiyoOnTeisi behaves like SiyoAll here.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " HN.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " HN.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            End If

            ' Only Need restricts the query; every other ZaikoYou value keeps all products.
            If (gusrFK02_SearchCondHin.ZaikoYou = genmFindZaikoYouhi.Need) Then
                sqlSELECT = sqlSELECT & " HN.ZAIKO_YOUHI = 1 AND"
            End If

            ' The enum's numeric value is written into the SQL, so TanpinFl members other than All
            ' must equal the stored TANPIN_FL numbers.
            If (gusrFK02_SearchCondHin.TanpinFl <> genmFindTapinFl.All) Then
                sqlSELECT = sqlSELECT & " HN.TANPIN_FL = " & gusrFK02_SearchCondHin.TanpinFl & " AND"
            End If

            sqlSELECT = sqlSELECT & " HN.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' The mode is set only on the dialog path; SetHinRec does not take a mode.
                genmFK02_Mode = FK02Mode.Hin

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                Else

                    rtn = 100
                    Exit Try

                End If

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "商品マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only the first row is mapped; SetHinRec also resets the record's accessory
                ' lists.
                SetHinRec(dtsREAD.Tables(0).Rows(0), gusrFK02_Hin)

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' All three one-shot inputs are cleared whatever the outcome, so callers must set them
            ' again before every product search.
            gusrFK02_HinCdTop = ""
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutSirskCd = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Copies one product row into PO_HinRec after resetting it, which also gives it fresh
    ''' accessory lists. The row needs the columns of FK02_Search_Hin's query. KANRI_NO, SYOKEIHI_FL
    ''' and the accessory columns are optional and read only when the row's table has them.
    ''' </summary>
    Public Sub SetHinRec(ByRef PI_dtRow As Data.DataRow, ByRef PO_HinRec As gtypHin_Rec)

        PO_HinRec.Initialize()

        PO_HinRec.HIN_CD = CStr(PI_dtRow.Item("HIN_CD")).Trim()
        PO_HinRec.HIN_KM = CStr(PI_dtRow.Item("HIN_KM")).Trim()
        PO_HinRec.HIN_NM = CStr(PI_dtRow.Item("HIN_NM")).Trim()
        PO_HinRec.HIN_RM = CStr(PI_dtRow.Item("HIN_RM")).Trim()
        PO_HinRec.MEKAHIN = CStr(PI_dtRow.Item("MEKAHIN")).Trim()
        PO_HinRec.JIGYOU_CD = CStr(PI_dtRow.Item("JIGYOU_CD")).Trim()
        PO_HinRec.HIN_BNR_CD1 = CStr(PI_dtRow.Item("HIN_BNR_CD1")).Trim
        PO_HinRec.HIN_BNR_NM1 = CStr(PI_dtRow.Item("HIN_BNR_NM1")).Trim
        PO_HinRec.HIN_BNR_CD2 = CStr(PI_dtRow.Item("HIN_BNR_CD2")).Trim
        PO_HinRec.HIN_BNR_NM2 = CStr(PI_dtRow.Item("HIN_BNR_NM2")).Trim
        PO_HinRec.HIN_BNR_CD3 = CStr(PI_dtRow.Item("HIN_BNR_CD3")).Trim
        PO_HinRec.HIN_BNR_NM3 = CStr(PI_dtRow.Item("HIN_BNR_NM3")).Trim
        ' Numeric and enum fields are assigned from Object through implicit conversion; a DBNull
        ' here throws.
        PO_HinRec.ZAIKO_YOUHI = PI_dtRow.Item("ZAIKO_YOUHI")
        PO_HinRec.KAKERITU_YOUHI = PI_dtRow.Item("KAKERITU_YOUHI")
        PO_HinRec.HIN_SYU_CD = CStr(PI_dtRow.Item("HIN_SYU_CD")).Trim
        PO_HinRec.HIN_SYU_RM = CStr(PI_dtRow.Item("HIN_SYU_RM")).Trim
        PO_HinRec.HIN_SYU_BNR = PI_dtRow.Item("HIN_SYU_BNR")
        PO_HinRec.HIN_KBN1 = CStr(PI_dtRow.Item("HIN_KBN1")).Trim()
        PO_HinRec.HIN_KBN2 = CStr(PI_dtRow.Item("HIN_KBN2")).Trim()
        PO_HinRec.HIN_KBN3 = CStr(PI_dtRow.Item("HIN_KBN3")).Trim()
        PO_HinRec.HIN_KBN4 = CStr(PI_dtRow.Item("HIN_KBN4")).Trim()
        PO_HinRec.HIN_KBN5 = CStr(PI_dtRow.Item("HIN_KBN5")).Trim()
        PO_HinRec.KAZEI_URICD = CStr(PI_dtRow.Item("KAZEI_URICD")).Trim()
        PO_HinRec.KAZEI_SIRCD = CStr(PI_dtRow.Item("KAZEI_SIRCD")).Trim()
        PO_HinRec.TANA_HOU = PI_dtRow.Item("TANA_HOU")
        PO_HinRec.GENKA_HOU = PI_dtRow.Item("GENKA_HOU")
        PO_HinRec.JISYA_TASYA_FL = PI_dtRow.Item("JISYA_TASYA_FL")
        PO_HinRec.HOSYO_NISSU = PI_dtRow.Item("HOSYO_NISSU")
        PO_HinRec.IDLE_VALID_FL = PI_dtRow.Item("IDLE_VALID_FL")
        PO_HinRec.HGEN_TNK_NUKI = PI_dtRow.Item("HGEN_TNK_NUKI")
        PO_HinRec.HSIR_TNK_NUKI = PI_dtRow.Item("HSIR_TNK_NUKI")
        PO_HinRec.HURI_TNK_NUKI = PI_dtRow.Item("HURI_TNK_NUKI")
        PO_HinRec.URI_TNK1_NUKI = PI_dtRow.Item("URI_TNK1_NUKI")
        PO_HinRec.URI_TNK2_NUKI = PI_dtRow.Item("URI_TNK2_NUKI")
        PO_HinRec.URI_TNK3_NUKI = PI_dtRow.Item("URI_TNK3_NUKI")
        PO_HinRec.URI_TNK4_NUKI = PI_dtRow.Item("URI_TNK4_NUKI")
        PO_HinRec.HURI_TNK_NUKI_KIHON = PI_dtRow.Item("HURI_TNK_NUKI_KIHON")
        PO_HinRec.HGEN_TNK_NUKI_KIHON = PI_dtRow.Item("HGEN_TNK_NUKI_KIHON")
        PO_HinRec.URI_TNK1_NUKI_KIHON = PI_dtRow.Item("URI_TNK1_NUKI_KIHON")
        PO_HinRec.URI_TNK2_NUKI_KIHON = PI_dtRow.Item("URI_TNK2_NUKI_KIHON")
        PO_HinRec.URI_TNK3_NUKI_KIHON = PI_dtRow.Item("URI_TNK3_NUKI_KIHON")
        PO_HinRec.URI_TNK4_NUKI_KIHON = PI_dtRow.Item("URI_TNK4_NUKI_KIHON")
        PO_HinRec.HGEN_TNK_NUKI_RENT = PI_dtRow.Item("HGEN_TNK_NUKI_RENT")
        PO_HinRec.HURI_TNK_NUKI_RENT = PI_dtRow.Item("HURI_TNK_NUKI_RENT")
        PO_HinRec.URI_TNK1_NUKI_RENT = PI_dtRow.Item("URI_TNK1_NUKI_RENT")
        PO_HinRec.URI_TNK2_NUKI_RENT = PI_dtRow.Item("URI_TNK2_NUKI_RENT")
        PO_HinRec.URI_TNK3_NUKI_RENT = PI_dtRow.Item("URI_TNK3_NUKI_RENT")
        PO_HinRec.URI_TNK4_NUKI_RENT = PI_dtRow.Item("URI_TNK4_NUKI_RENT")
        PO_HinRec.HGEN_TNK_NUKI_HI = PI_dtRow.Item("HGEN_TNK_NUKI_HI")
        PO_HinRec.HURI_TNK_NUKI_HI = PI_dtRow.Item("HURI_TNK_NUKI_HI")
        PO_HinRec.URI_TNK1_NUKI_HI = PI_dtRow.Item("URI_TNK1_NUKI_HI")
        PO_HinRec.URI_TNK2_NUKI_HI = PI_dtRow.Item("URI_TNK2_NUKI_HI")
        PO_HinRec.URI_TNK3_NUKI_HI = PI_dtRow.Item("URI_TNK3_NUKI_HI")
        PO_HinRec.URI_TNK4_NUKI_HI = PI_dtRow.Item("URI_TNK4_NUKI_HI")
        PO_HinRec.HGEN_TNK_NUKI_TUKI = PI_dtRow.Item("HGEN_TNK_NUKI_TUKI")
        PO_HinRec.HURI_TNK_NUKI_TUKI = PI_dtRow.Item("HURI_TNK_NUKI_TUKI")
        PO_HinRec.URI_TNK1_NUKI_TUKI = PI_dtRow.Item("URI_TNK1_NUKI_TUKI")
        PO_HinRec.URI_TNK2_NUKI_TUKI = PI_dtRow.Item("URI_TNK2_NUKI_TUKI")
        PO_HinRec.URI_TNK3_NUKI_TUKI = PI_dtRow.Item("URI_TNK3_NUKI_TUKI")
        PO_HinRec.URI_TNK4_NUKI_TUKI = PI_dtRow.Item("URI_TNK4_NUKI_TUKI")
        PO_HinRec.MESSON_TNK_NUKI = PI_dtRow.Item("MESSON_TNK_NUKI")
        PO_HinRec.MESSON_GEN_TNK_NUKI = PI_dtRow.Item("MESSON_GEN_TNK_NUKI")
        PO_HinRec.ZAIKO_TNK_NUKI = PI_dtRow.Item("ZAIKO_TNK_NUKI")
        PO_HinRec.TANI_NM = CStr(PI_dtRow.Item("TANI_NM")).Trim()
        PO_HinRec.TOKSK_CD = CStr(PI_dtRow.Item("TOKSK_CD")).Trim()
        PO_HinRec.TOKSK_RM = CStr(PI_dtRow.Item("TOKSK_RM")).Trim()
        PO_HinRec.SIRSK_CD = CStr(PI_dtRow.Item("SIRSK_CD")).Trim()
        PO_HinRec.SIRSK_RM = CStr(PI_dtRow.Item("SIRSK_RM")).Trim()
        PO_HinRec.TANI_JUR = PI_dtRow.Item("TANI_JUR")
        PO_HinRec.JUR_TANI_NM = CStr(PI_dtRow.Item("JUR_TANI_NM")).Trim()
        PO_HinRec.KNG_HSU_FL = PI_dtRow.Item("KNG_HSU_FL")
        PO_HinRec.GAZO_PATH = CStr(PI_dtRow.Item("GAZO_PATH")).Trim()
        PO_HinRec.COMMENT = CStr(PI_dtRow.Item("COMMENT")).Trim()
        ' Stored as a number; only 1 becomes True, and any other value becomes False.
        PO_HinRec.TANPIN_FL = If(CInt(PI_dtRow.Item("TANPIN_FL")) = 1, True, False)
        PO_HinRec.KIZAI_FL = PI_dtRow.Item("KIZAI_FL")
        PO_HinRec.SIYO_KBN = PI_dtRow.Item("SIYO_KBN")
        PO_HinRec.HINDO = PI_dtRow.Item("HINDO")
        ' Always present in FK02_Search_Hin rows, and empty unless a print-name join was made.
        PO_HinRec.M09_HIN_NM = CStr(PI_dtRow.Item("M09_HIN_NM")).Trim()
        PO_HinRec.M10_HIN_NM = CStr(PI_dtRow.Item("M10_HIN_NM")).Trim()

        ' Rows from other queries may not carry KANRI_NO, so the column is tested first. When it
        ' is absent, the field keeps the empty string from Initialize.
        If PI_dtRow.Table.Columns.Contains("KANRI_NO") Then
            PO_HinRec.KANRI_NO = CStr(PI_dtRow.Item("KANRI_NO")).Trim()
        End If
        ' The same presence test for SYOKEIHI_FL, which otherwise stays 0.
        If PI_dtRow.Table.Columns.Contains("SYOKEIHI_FL") Then PO_HinRec.SYOKEIHI_FL = CInt(PI_dtRow.Item("SYOKEIHI_FL"))
        ' The upper bound is 10 when HIN_CD_ACCESSORY_1 exists and 0 otherwise, so without that
        ' column the body never runs. The presence of _1 is taken to mean that _1 to _10 and the
        ' matching SUR_ACCESSORY_ columns all exist.
        For i As Integer = 1 To If(PI_dtRow.Table.Columns.Contains("HIN_CD_ACCESSORY_1"), 10, 0)
            ' Blank slots are skipped, which keeps the two lists aligned. Example: codes A, blank,
            ' C with quantities 2, 5, 1 give codes [A, C] and quantities [2, 1].
            If CStr(PI_dtRow.Item("HIN_CD_ACCESSORY_" & i)).Trim() = "" Then Continue For
            PO_HinRec.HinCd_AccessoryList.Add(CStr(PI_dtRow.Item("HIN_CD_ACCESSORY_" & i)).Trim())
            ' CDec throws on DBNull, so every non-blank accessory code needs a quantity in the
            ' same slot.
            PO_HinRec.Sur_AccessoryList.Add(CDec(PI_dtRow.Item("SUR_ACCESSORY_" & i)))
        Next

    End Sub

    ''' <summary>
    ''' Same pattern as the condition overload of FK02_Search_Hin: store the conditions globally,
    ''' then delegate.
    ''' </summary>
    Public Function FK02_SearchMulti_Hin(ByVal PI_Cond As gtypSearchCondHin, Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer
        gusrFK02_SearchCondHin = PI_Cond
        Return FK02_SearchMulti_Hin(PI_SiyoKbnCond)
    End Function

    ''' <summary>複数の商品コードを検索します  </summary>
    ''' <remarks>リストに格納する</remarks>
    Public Function FK02_SearchMulti_Hin(Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As Integer

        ' This search always opens the dialog. It has no direct-lookup path and no code filter, so
        ' the query covers every product that passes the usage and condition filters.
        Dim sql As New System.Text.StringBuilder
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        ' Only 0, 100 or the -255 default can come back; the data layer is never called here, so
        ' 15 cannot occur.
        Dim rtn As Integer = -255

        ' [String] is the bracket-escaped form of the String type name.
        Dim strMSG As [String] = ""

        Try
            ' SQL文用変数をクリア
            gusrFK02_SearchCondHin.TrimVal()
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)

            ' The previous selection list is emptied before the dialog opens, so whatever it holds
            ' after this call was added during this dialog session.
            gusrFK02Multi_Hin.Clear()

            ' 商品マスタを検索に設定

            sql.Length = 0

            ' AppendLine separates the pieces with line breaks, which SQL treats as whitespace. As
            ' in the single search, the text has no SELECT keyword.
            sql.AppendLine(" HN.HIN_CD, HN.HIN_KM, HN.HIN_NM,")
            sql.AppendLine(" HN.*,")

            sql.AppendLine(" ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1,")
            sql.AppendLine(" ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2,")
            sql.AppendLine(" ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3,")

            sql.AppendLine(" ISNULL(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM,")
            sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR,")

            ' The column choice follows the same If/ElseIf order as the join choice further down,
            ' for the same reason as in FK02_Search_Hin.
            If gusrFK02_HinOutTokskCd <> "" Then
                sql.AppendLine(" ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,")
                sql.AppendLine(" '' AS M10_HIN_NM,")
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                sql.AppendLine(" '' AS M09_HIN_NM,")
                sql.AppendLine(" ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,")
            Else
                sql.AppendLine(" '' AS M09_HIN_NM,")
                sql.AppendLine(" '' AS M10_HIN_NM,")
            End If

            sql.AppendLine(" ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,")
            sql.AppendLine(" ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM ")
            sql.AppendLine("FROM")
            sql.AppendLine(" M52_HIN AS HN ")

            sql.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB1 ON ")
            sql.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
            sql.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND ")
            sql.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB2 ON ")
            sql.AppendLine(" HNB2.HIN_BNR_KBN = '2' AND")
            sql.AppendLine(" HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND ")
            sql.AppendLine(" HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND ")
            sql.AppendLine(" HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB3 ON ")
            sql.AppendLine(" HNB3.HIN_BNR_KBN = '3' AND")
            sql.AppendLine(" HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND ")
            sql.AppendLine(" HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND ")
            sql.AppendLine(" HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND ")
            sql.AppendLine(" HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sql.AppendLine(" HNS.HIN_SYU_CD = HN.HIN_SYU_CD AND ")
            sql.AppendLine(" HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sql.AppendLine(" TK.TOKSK_CD = HN.TOKSK_CD AND")
            sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            sql.AppendLine(" SR.SIRSK_CD = HN.SIRSK_CD AND ")
            sql.AppendLine(" SR.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gusrFK02_HinOutTokskCd <> "" Then
                sql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON ")
                sql.AppendLine(" M09.TOKSK_CD = '" & Replace(gusrFK02_HinOutTokskCd, "'", "''") & "' AND ")
                sql.AppendLine(" M09.HIN_CD = HN.HIN_CD AND ")
                sql.AppendLine(" M09.KAISYA_CD = '" & gstrKaiCd & "' ")
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                sql.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON ")
                sql.AppendLine(" M10.SIRSK_CD = '" & Replace(gusrFK02_HinOutSirskCd, "'", "''") & "' AND ")
                sql.AppendLine(" M10.HIN_CD = HN.HIN_CD AND ")
                sql.AppendLine(" M10.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            ' The WHERE clause has no code condition at all; only usage, stock and single-unit
            ' conditions precede the company condition.
            sql.AppendLine("WHERE ")

            ' SiyoOnTeisi adds no condition here either.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sql.AppendLine(" HN.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND")
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sql.AppendLine(" HN.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND")
            End If

            If (gusrFK02_SearchCondHin.ZaikoYou = genmFindZaikoYouhi.Need) Then
                sql.AppendLine(" HN.ZAIKO_YOUHI = 1 AND")
            End If

            If (gusrFK02_SearchCondHin.TanpinFl <> genmFindTapinFl.All) Then
                sql.AppendLine(" HN.TANPIN_FL = " & gusrFK02_SearchCondHin.TanpinFl & " AND")
            End If

            sql.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Hin_Multi tells this dialog session apart from a single product search that sends
            ' the same query text.
            genmFK02_Mode = FK02Mode.Hin_Multi

            ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
            gblnFK02_Select = False
            ' The whole StringBuilder text becomes the dialog's query fragment.
            gstrFK02_Sql = sql.ToString()
            frmFK02_001 = New FRM_FK02_001
            frmFK02_001.ShowDialog()
            frmFK02_001.Dispose()
            frmFK02_001 = Nothing
            ' No result record is filled here; on 0 the caller reads what the session left in
            ' gusrFK02Multi_Hin.
            If gblnFK02_Select Then
                ' OK終了の場合

                rtn = 0
                Exit Try

            Else

                rtn = 100
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' The same one-shot inputs as the single product search are cleared on every exit.
            gusrFK02_HinCdTop = ""
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutSirskCd = ""

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>摘要コードを検索します </summary>
    ''' <param name="PI_TekCd">摘要コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Tekiyou(ByVal PI_TekCd As String, _
                                              ByVal PI_ShowDisp As Boolean) As _
                                              Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_TekCd = Trim(PI_TekCd)

            gusrFK02_Tekiyou.Initialize()

            ' 摘要マスタを検索に設定

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                ' SELECT is added only for direct lookups; the dialog receives the text from the
                ' column list on.
                sqlSELECT = sqlSELECT & "SELECT "
            End If
            sqlSELECT = sqlSELECT & " TY.TEKI_CD, "
            sqlSELECT = sqlSELECT & " TY.TEKI_NM "
            sqlSELECT = sqlSELECT & "FROM "
            sqlSELECT = sqlSELECT & " M08_TEKIYOU AS TY "

            sqlSELECT = sqlSELECT & "WHERE "

            If PI_ShowDisp Then
            Else
                ' The condition ends in AND and a space, and the company condition completes it.
                sqlSELECT = sqlSELECT & " TY.TEKI_CD = '" & Replace(PI_TekCd, "'", "''") & "' AND "
            End If

            ' This table has no usage filter in this search; only the code and the company
            ' restrict it.
            sqlSELECT = sqlSELECT & " TY.KAISYA_CD = '" & gstrKaiCd & "' "


            If PI_ShowDisp Then

                ' The mode is recorded only on the dialog path, as in the other searches that open
                ' FRM_FK02_001 after building the query.
                genmFK02_Mode = FK02Mode.Tekiyou

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                Else

                    rtn = 100
                    Exit Try

                End If

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual mapping: Inv gives 15, and other failures produce a
                ' message.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "摘要マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Both fields are trimmed; the record was cleared earlier, so a failure leaves
                ' them empty.
                gusrFK02_Tekiyou.TEKI_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("TEKI_CD")).Trim
                gusrFK02_Tekiyou.TEKI_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("TEKI_NM")).Trim

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>口座コードを検索します </summary>
    ''' <param name="PI_KozaCd">口座コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Koza(ByVal PI_KozaCd As String, _
                                                    ByVal PI_ShowDisp As Boolean, _
                                                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll) As _
                                                    Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_001 As FRM_FK02_001 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_KozaCd = Trim(PI_KozaCd)

            gusrFK02_Koza.Initialize()

            ' 口座マスタを検索に設定

            sqlSELECT = ""
            If PI_ShowDisp = False Then
                sqlSELECT = sqlSELECT & "SELECT"
            End If
            ' SELECT * picks up every account column, and the computed name is appended after
            ' them.
            sqlSELECT = sqlSELECT & " *, "
            ' KOZA_SYU 1 becomes 当座 and every other value becomes 普通, matching the pair Initialize
            ' presets.
            sqlSELECT = sqlSELECT & " CASE KO.KOZA_SYU WHEN 1 THEN '当座' ELSE '普通' END AS KOZA_SYU_NM "
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M24_KOZA AS KO "

            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' The columns are unqualified here; with a single table in FROM they resolve to
                ' M24_KOZA.
                sqlSELECT = sqlSELECT & " KOZA_CD = '" & Replace(PI_KozaCd, "'", "''") & "' AND"
            End If

            ' Only SiyoOn and SiyoOff filter; SiyoOnTeisi returns every account.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            End If
            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.Koza

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                frmFK02_001 = New FRM_FK02_001
                frmFK02_001.ShowDialog()
                frmFK02_001.Dispose()
                frmFK02_001 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                Else

                    rtn = 100
                    Exit Try

                End If

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "口座マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                gusrFK02_Koza.KOZA_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("KOZA_CD")).Trim()
                gusrFK02_Koza.BANK_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BANK_CD")).Trim()
                gusrFK02_Koza.SITEN_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("SITEN_CD")).Trim()
                ' KOZA_SYU converts implicitly from the stored number to genmKozaSyu.
                gusrFK02_Koza.KOZA_SYU = dtsREAD.Tables(0).Rows(0).Item("KOZA_SYU")
                ' Read from the CASE column, so the name agrees with KOZA_SYU by construction.
                gusrFK02_Koza.KOZA_SYU_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("KOZA_SYU_NM")).Trim()
                gusrFK02_Koza.KOZA_NO = CStr(dtsREAD.Tables(0).Rows(0).Item("KOZA_NO")).Trim()
                gusrFK02_Koza.KOZA_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("KOZA_NM")).Trim()
                gusrFK02_Koza.BANK_KM = CStr(dtsREAD.Tables(0).Rows(0).Item("BANK_KM")).Trim()
                gusrFK02_Koza.SITEN_KM = CStr(dtsREAD.Tables(0).Rows(0).Item("SITEN_KM")).Trim()
                gusrFK02_Koza.KANAMEIGI = CStr(dtsREAD.Tables(0).Rows(0).Item("KANAMEIGI")).Trim()
                gusrFK02_Koza.YAYOI_HJO = CStr(dtsREAD.Tables(0).Rows(0).Item("YAYOI_HJO")).Trim()
                gusrFK02_Koza.BUGYO_HJO = CStr(dtsREAD.Tables(0).Rows(0).Item("BUGYO_HJO")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_001 IsNot Nothing Then
                    frmFK02_001.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>担当者コードを検索します </summary>
    ''' <param name="PI_TanCd">担当者コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <param name="PI_BukaCd">新規担当者の場合は部課コードを指定</param>
    ''' <param name="PI_JigyouCd">新規担当者の場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Tanto(ByVal PI_TanCd As String, _
                                                ByVal PI_ShowDisp As Boolean, _
                                                Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                                Optional ByVal PI_BukaCd As String = "", _
                                                Optional ByVal PI_JigyouCd As String = "") As _
                                                Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        ' Staff, department, office, warehouse, classification, collection, estimate-remark,
        ' single-unit and maintenance searches open FRM_FK02_002 instead of FRM_FK02_001. They
        ' also set gstrFK02_initCd before it opens.
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_TanCd = Trim(PI_TanCd)
            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            gusrFK02_Tanto.Initialize()

            ' 担当者マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            ' Unlike the FRM_FK02_001 searches, SELECT is always part of the text, so the second
            ' dialog gets a complete statement.
            sqlSELECT = sqlSELECT & " TN.TAN_CD, "
            sqlSELECT = sqlSELECT & " TN.TAN_NM, "
            sqlSELECT = sqlSELECT & " TN.TAN_RM, "
            sqlSELECT = sqlSELECT & " TN.BUKA_CD, "
            sqlSELECT = sqlSELECT & " TN.PASS, "
            sqlSELECT = sqlSELECT & " TN.SIYO_KBN, "

            ' The department, office and warehouse columns are wrapped in IsNull because each
            ' comes through a left join that may find nothing.
            sqlSELECT = sqlSELECT & " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
            sqlSELECT = sqlSELECT & " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
            sqlSELECT = sqlSELECT & " IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, "
            sqlSELECT = sqlSELECT & " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
            sqlSELECT = sqlSELECT & " IsNull(SO.SOUKO_CD, '') AS SOUKO_CD, "
            sqlSELECT = sqlSELECT & " IsNull(SO.SOUKO_RM, '') AS SOUKO_RM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M29_TANTO AS TN "
            ' Each join keys on the previous table's company code, so the chain stays within the
            ' staff member's company; only TN is compared with gstrKaiCd.
            sqlSELECT = sqlSELECT & " LEFT JOIN M28_BUKA AS BK ON "
            sqlSELECT = sqlSELECT & " BK.BUKA_CD = TN.BUKA_CD AND "
            sqlSELECT = sqlSELECT & " BK.KAISYA_CD = TN.KAISYA_CD "
            sqlSELECT = sqlSELECT & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
            sqlSELECT = sqlSELECT & " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
            sqlSELECT = sqlSELECT & " JG.KAISYA_CD = BK.KAISYA_CD "
            ' The warehouse is the office's warehouse, reached through JG.SOUKO_CD. Example: staff
            ' T01 in department D1, whose office J1 has SOUKO_CD W1, gets SOUKO_CD W1.
            sqlSELECT = sqlSELECT & " LEFT JOIN M50_SOUKO AS SO ON "
            sqlSELECT = sqlSELECT & " SO.SOUKO_CD = JG.SOUKO_CD AND "
            sqlSELECT = sqlSELECT & " SO.KAISYA_CD = JG.KAISYA_CD "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact staff code for direct lookups.
                sqlSELECT = sqlSELECT & " TN.TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND"
            End If

            ' SiyoOnTeisi and SiyoAll return staff of every usage state here.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " TN.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " TN.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            End If

            sqlSELECT = sqlSELECT & " TN.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.Tanto

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code is handed to the dialog through gstrFK02_initCd, and the
                ' department and office are preset on the freshly initialized record.
                gstrFK02_initCd = PI_TanCd
                gusrFK02_Tanto.BUKA_CD = PI_BukaCd
                gusrFK02_Tanto.JIGYOU_CD = PI_JigyouCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read: Inv gives 15, and other failures show the staff-master message.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "担当者マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' All text columns pass through CStr and Trim. The IsNull wrappers guarantee
                ' strings for the joined ones.
                gusrFK02_Tanto.TAN_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("TAN_CD")).Trim()
                gusrFK02_Tanto.TAN_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("TAN_NM")).Trim()
                gusrFK02_Tanto.TAN_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("TAN_RM")).Trim()
                gusrFK02_Tanto.BUKA_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BUKA_CD")).Trim()
                gusrFK02_Tanto.BUKA_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("BUKA_RM")).Trim()
                gusrFK02_Tanto.JIGYOU_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim()
                gusrFK02_Tanto.JIGYOU_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_NM")).Trim()
                gusrFK02_Tanto.JIGYOU_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_RM")).Trim()
                gusrFK02_Tanto.SOUKO_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("SOUKO_CD")).Trim()
                gusrFK02_Tanto.SOUKO_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("SOUKO_RM")).Trim()
                gusrFK02_Tanto.PASS = CStr(dtsREAD.Tables(0).Rows(0).Item("PASS")).Trim()
                ' SIYO_KBN converts implicitly to genmSiyoKbn.
                gusrFK02_Tanto.SIYO_KBN = dtsREAD.Tables(0).Rows(0).Item("SIYO_KBN")

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>部課コードを検索します </summary>
    ''' <param name="PI_BukaCd">部課コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_JigyouCd">新規部課の場合は事業所コードを指定</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Buka(ByVal PI_BukaCd As String, _
                                               ByVal PI_ShowDisp As Boolean, _
                                               Optional ByVal PI_JigyouCd As String = "") As _
                                               Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_BukaCd = Trim(PI_BukaCd)
            PI_JigyouCd = Trim(PI_JigyouCd)

            gusrFK02_Buka.Initialize()

            ' 部課マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            ' Unqualified columns from a single table. This search has no usage filter.
            sqlSELECT = sqlSELECT & " BUKA_CD, "
            sqlSELECT = sqlSELECT & " BUKA_RM, "
            sqlSELECT = sqlSELECT & " BUKA_NM, "
            sqlSELECT = sqlSELECT & " JIGYOU_CD "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M28_BUKA "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact department code for direct lookups.
                sqlSELECT = sqlSELECT & " BUKA_CD = '" & Replace(PI_BukaCd, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.Buka

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code goes to the dialog as its starting value.
                gstrFK02_initCd = PI_BukaCd
                ' The office code for a new department travels on the cleared result record.
                gusrFK02_Buka.JIGYOU_CD = PI_JigyouCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "部課マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' All four fields are trimmed copies of the first row.
                gusrFK02_Buka.BUKA_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BUKA_CD")).Trim()
                gusrFK02_Buka.BUKA_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("BUKA_RM")).Trim()
                gusrFK02_Buka.BUKA_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BUKA_NM")).Trim()
                gusrFK02_Buka.JIGYOU_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>事業所コードを検索します </summary>
    ''' <param name="PI_JigyouCd">事業所コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Jigyou(ByVal PI_JigyouCd As String, _
                                                 ByVal PI_ShowDisp As Boolean) As _
                                                 Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_JigyouCd = Trim(PI_JigyouCd)

            gusrFK02_Jigyou.Initialize()

            ' 事業所マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            sqlSELECT = sqlSELECT & " JIGYOU_CD, "
            sqlSELECT = sqlSELECT & " JIGYOU_NM, "
            sqlSELECT = sqlSELECT & " JIGYOU_RM, "
            ' SOUKO_CD is the office's warehouse, the same column the staff search follows through
            ' its join chain.
            sqlSELECT = sqlSELECT & " SOUKO_CD, "
            sqlSELECT = sqlSELECT & " PRINT_MOJI1, "
            sqlSELECT = sqlSELECT & " PRINT_MOJI2, "
            sqlSELECT = sqlSELECT & " PRINT_MOJI3 "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M20_JIGYOUSYO "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact office code for direct lookups; there is no usage filter for offices.
                sqlSELECT = sqlSELECT & " JIGYOU_CD = '" & Replace(PI_JigyouCd, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.Jigyou

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed office code becomes the dialog's starting value.
                gstrFK02_initCd = PI_JigyouCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "事業所マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' The three print strings are copied as trimmed text alongside the code and names.
                gusrFK02_Jigyou.JIGYOU_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_CD")).Trim()
                gusrFK02_Jigyou.JIGYOU_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_NM")).Trim()
                gusrFK02_Jigyou.JIGYOU_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("JIGYOU_RM")).Trim()
                gusrFK02_Jigyou.SOUKO_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("SOUKO_CD")).Trim()
                gusrFK02_Jigyou.PRINT_MOJI1 = CStr(dtsREAD.Tables(0).Rows(0).Item("PRINT_MOJI1")).Trim()
                gusrFK02_Jigyou.PRINT_MOJI2 = CStr(dtsREAD.Tables(0).Rows(0).Item("PRINT_MOJI2")).Trim()
                gusrFK02_Jigyou.PRINT_MOJI3 = CStr(dtsREAD.Tables(0).Rows(0).Item("PRINT_MOJI3")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>倉庫コードを検索します </summary>
    ''' <param name="PI_SoukoCd">倉庫コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_SiyoKbnCond">対象とする使用区分</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Souko(ByVal PI_SoukoCd As String, _
                                                ByVal PI_ShowDisp As Boolean, _
                                                Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll, _
                                                Optional ByVal PI_Fukumu_SoukoKbn_ZaikoNotNeed As Boolean = True) As _
                                                Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_SoukoCd = Trim(PI_SoukoCd)

            gusrFK02_Souko.Initialize()

            ' 倉庫マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            sqlSELECT = sqlSELECT & " SO.SOUKO_CD, "
            sqlSELECT = sqlSELECT & " SO.SOUKO_NM, "
            sqlSELECT = sqlSELECT & " SO.SOUKO_RM, "
            sqlSELECT = sqlSELECT & " SO.SOUKO_KBN "
            ' The leading comma keeps the list valid after the SOUKO_KBN piece, which ends without
            ' one.
            sqlSELECT = sqlSELECT & " ,SO.SIYO_KBN "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M50_SOUKO AS SO "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact warehouse code for direct lookups.
                sqlSELECT = sqlSELECT & " SO.SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND"
            End If

            ' Only SiyoOn and SiyoOff filter warehouses.
            If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
                sqlSELECT = sqlSELECT & " SO.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND"
            ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
                sqlSELECT = sqlSELECT & " SO.SIYO_KBN = " & genmSiyoKbn.SiyoOff & " AND"
            End If

            ' By default (True) every warehouse kind is included; passing False drops those whose
            ' SOUKO_KBN equals ZaikoNotNeed.
            If PI_Fukumu_SoukoKbn_ZaikoNotNeed Then
            Else
                ' The enum's numeric value is concatenated into the text.
                sqlSELECT = sqlSELECT & " SO.SOUKO_KBN <> " & genmSoukoKbn.ZaikoNotNeed & " AND"
            End If

            sqlSELECT = sqlSELECT & " SO.KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.Souko

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed warehouse code becomes the dialog's starting value.
                gstrFK02_initCd = PI_SoukoCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "倉庫マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                gusrFK02_Souko.SOUKO_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("SOUKO_CD")).Trim()
                gusrFK02_Souko.SOUKO_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("SOUKO_NM")).Trim()
                gusrFK02_Souko.SOUKO_RM = CStr(dtsREAD.Tables(0).Rows(0).Item("SOUKO_RM")).Trim()
                ' SOUKO_KBN and SIYO_KBN convert implicitly from the stored numbers to their
                ' enums.
                gusrFK02_Souko.SOUKO_KBN = dtsREAD.Tables(0).Rows(0).Item("SOUKO_KBN")
                gusrFK02_Souko.SIYO_KBN = dtsREAD.Tables(0).Rows(0).Item("SIYO_KBN")

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>得意先分類コードを検索します </summary>
    ''' <param name="PI_TokskBnrCd">得意先分類コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_TokskBnr(ByVal PI_TokskBnrCd As String, _
                                                   ByVal PI_ShowDisp As Boolean) As _
                                                   Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_TokskBnrCd = Trim(PI_TokskBnrCd)

            gusrFK02_TokskBnr.Initialize()

            ' 得意先分類マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            ' Code and name are aliased to BNR_CD and BNR_NM, the column names every
            ' classification-like search returns, so gtypBnr_Rec can hold any of them.
            sqlSELECT = sqlSELECT & " TOKSK_BNR_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " TOKSK_BNR_NM AS BNR_NM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M31_TOKSK_BNR "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact classification code for direct lookups.
                sqlSELECT = sqlSELECT & " TOKSK_BNR_CD = '" & Replace(PI_TokskBnrCd, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.TokskBnr

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code becomes the dialog's starting value.
                gstrFK02_initCd = PI_TokskBnrCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "得意先分類マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only BNR_CD and BNR_NM are set; BNR_KBN stays empty for customer
                ' classifications.
                gusrFK02_TokskBnr.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_TokskBnr.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()

                End If

            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()

                End If

            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>仕入先分類コードを検索します </summary>
    ''' <param name="PI_SirskBnrCd">仕入先分類コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_SirskBnr(ByVal PI_SirskBnrCd As String, _
                                                   ByVal PI_ShowDisp As Boolean) As _
                                                   Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_SirskBnrCd = Trim(PI_SirskBnrCd)

            gusrFK02_SirskBnr.Initialize()

            ' 仕入先分類マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            ' The same aliasing, applied to the supplier classification table.
            sqlSELECT = sqlSELECT & " SIRSK_BNR_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " SIRSK_BNR_NM AS BNR_NM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M41_SIRSK_BNR "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact classification code for direct lookups.
                sqlSELECT = sqlSELECT & " SIRSK_BNR_CD = '" & Replace(PI_SirskBnrCd, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.SirskBnr

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code becomes the dialog's starting value.
                gstrFK02_initCd = PI_SirskBnrCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "仕入先分類マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' The result goes to gusrFK02_SirskBnr, separate from the customer classification
                ' record.
                gusrFK02_SirskBnr.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_SirskBnr.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>商品分類_1コードを検索します </summary>
    ''' <param name="PI_HinBnrCd1">商品分類_1コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_HinBnr1(ByVal PI_HinBnrCd1 As String, _
                                                   ByVal PI_ShowDisp As Boolean) As _
                                                   Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_HinBnrCd1 = Trim(PI_HinBnrCd1)

            ' gusrFK02_HinBnr is shared by all three product-classification levels, so any of the
            ' three searches overwrites the others' result.
            gusrFK02_HinBnr.Initialize()

            ' 商品分類1マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            sqlSELECT = sqlSELECT & " HIN_BNR_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " HIN_BNR_NM AS BNR_NM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M51_HIN_BNR "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            ' Level-1 rows are those with HIN_BNR_KBN '1'; unlike levels 2 and 3, no parent codes
            ' apply.
            sqlSELECT = sqlSELECT & " HIN_BNR_KBN = '1' AND"

            If PI_ShowDisp Then
            Else
                ' Exact level-1 code for direct lookups.
                sqlSELECT = sqlSELECT & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd1, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.HinBnr1

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code becomes the dialog's starting value.
                gstrFK02_initCd = PI_HinBnrCd1
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read. FK02_Search_HinBnr2 also calls this path to find a parent name for
                ' its dialog title.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "商品分類マスタ１の読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' BNR_KBN records the level and HIN_BNR_CD1 repeats the code, so a level-1 result
                ' has the same shape as deeper levels with only its first parent field set.
                gusrFK02_HinBnr.BNR_KBN = "1"
                gusrFK02_HinBnr.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_HinBnr.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                gusrFK02_HinBnr.HIN_BNR_CD1 = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>商品分類_2コードを検索します </summary>
    ''' <param name="PI_HinBnrCd1">商品分類_1コード</param>
    ''' <param name="PI_HinBnrCd2">商品分類_2コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_HinBnr2(ByVal PI_HinBnrCd1 As String, _
                                                   ByVal PI_HinBnrCd2 As String, _
                                                   ByVal PI_ShowDisp As Boolean) As _
                                                   Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_HinBnrCd1 = Trim(PI_HinBnrCd1)
            PI_HinBnrCd2 = Trim(PI_HinBnrCd2)

            ' Before the dialog opens, the parent's name is found through a direct level-1 search
            ' and placed in genmFK02_002_TitleAdd. The return value is ignored: if that lookup
            ' does not succeed, BNR_NM is still the empty string from its Initialize, so the title
            ' addition is empty.
            If PI_ShowDisp Then
                FK02_Search_HinBnr1(PI_HinBnrCd1, False)
                genmFK02_002_TitleAdd = gusrFK02_HinBnr.BNR_NM
            End If

            ' Reset after the parent lookup so the level-2 result does not start with the parent's
            ' name.
            gusrFK02_HinBnr.Initialize()

            ' 商品分類2マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            sqlSELECT = sqlSELECT & " HIN_BNR_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " HIN_BNR_NM AS BNR_NM, "
            ' HIN_BNR_CD1 is in the column list, but the direct path below takes the parent code
            ' from the parameter instead.
            sqlSELECT = sqlSELECT & " HIN_BNR_CD1 "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M51_HIN_BNR "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            sqlSELECT = sqlSELECT & " HIN_BNR_KBN = '2' AND"

            ' The parent filter applies in both modes, so the dialog lists only children of
            ' PI_HinBnrCd1.
            sqlSELECT = sqlSELECT & " HIN_BNR_CD1 = '" & Replace(PI_HinBnrCd1, "'", "''") & "' AND"

            If PI_ShowDisp Then
            Else
                ' The child code filter applies only in direct mode.
                sqlSELECT = sqlSELECT & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd2, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.HinBnr2

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed level-2 code becomes the dialog's starting value.
                gstrFK02_initCd = PI_HinBnrCd2
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "商品分類マスタ２の読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Marks the result as level 2.
                gusrFK02_HinBnr.BNR_KBN = "2"
                gusrFK02_HinBnr.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_HinBnr.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                ' The parent code comes from the trimmed argument, which equals the row's
                ' HIN_BNR_CD1 because of the filter.
                gusrFK02_HinBnr.HIN_BNR_CD1 = PI_HinBnrCd1
                gusrFK02_HinBnr.HIN_BNR_CD2 = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>商品分類_3コードを検索します </summary>
    ''' <param name="PI_HinBnrCd1">商品分類_1コード</param>
    ''' <param name="PI_HinBnrCd2">商品分類_2コード</param>
    ''' <param name="PI_HinBnrCd3">商品分類_3コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_HinBnr3(ByVal PI_HinBnrCd1 As String, _
                                                       ByVal PI_HinBnrCd2 As String, _
                                                       ByVal PI_HinBnrCd3 As String, _
                                                       ByVal PI_ShowDisp As Boolean) As _
                                                       Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_HinBnrCd1 = Trim(PI_HinBnrCd1)
            PI_HinBnrCd2 = Trim(PI_HinBnrCd2)
            PI_HinBnrCd3 = Trim(PI_HinBnrCd3)

            ' The title addition is the level-2 name, found by a direct level-2 search under
            ' PI_HinBnrCd1. Its return value is ignored as well.
            If PI_ShowDisp Then
                FK02_Search_HinBnr2(PI_HinBnrCd1, PI_HinBnrCd2, False)
                genmFK02_002_TitleAdd = gusrFK02_HinBnr.BNR_NM
            End If

            ' Reset after the nested lookup so the level-3 result does not start with the level-2
            ' name.
            gusrFK02_HinBnr.Initialize()

            ' 商品分類3マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            sqlSELECT = sqlSELECT & " HIN_BNR_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " HIN_BNR_NM AS BNR_NM, "
            sqlSELECT = sqlSELECT & " HIN_BNR_CD1, "
            sqlSELECT = sqlSELECT & " HIN_BNR_CD2 "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M51_HIN_BNR "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            ' Level-3 rows carry HIN_BNR_KBN '3'.
            sqlSELECT = sqlSELECT & " HIN_BNR_KBN = '3' AND"

            ' Both parent codes restrict the query in either mode, because level-3 codes are
            ' unique only within their level-1/level-2 pair.
            sqlSELECT = sqlSELECT & " HIN_BNR_CD1 = '" & Replace(PI_HinBnrCd1, "'", "''") & "' AND"
            sqlSELECT = sqlSELECT & " HIN_BNR_CD2 = '" & Replace(PI_HinBnrCd2, "'", "''") & "' AND"

            If PI_ShowDisp Then
            Else
                ' The own-code filter applies only in direct mode.
                sqlSELECT = sqlSELECT & " HIN_BNR_CD = '" & Replace(PI_HinBnrCd3, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.HinBnr3

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed level-3 code becomes the dialog's starting value.
                gstrFK02_initCd = PI_HinBnrCd3
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "商品分類マスタ３の読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Marks the result as level 3.
                gusrFK02_HinBnr.BNR_KBN = "3"
                gusrFK02_HinBnr.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_HinBnr.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()
                ' Both parent codes come from the trimmed arguments, which the filter guarantees
                ' match the row.
                gusrFK02_HinBnr.HIN_BNR_CD1 = PI_HinBnrCd1
                gusrFK02_HinBnr.HIN_BNR_CD2 = PI_HinBnrCd2
                gusrFK02_HinBnr.HIN_BNR_CD3 = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function


    ''' <summary>回収方法コードを検索します </summary>
    ''' <param name="PI_KaisyuCd">回収方法コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_Kaisyu(ByVal PI_KaisyuCd As String, _
                                               ByVal PI_ShowDisp As Boolean) As _
                                               Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_KaisyuCd = Trim(PI_KaisyuCd)

            gusrFK02_Kaisyu.Initialize()

            ' 回収方法マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT "
            ' Collection-method code and name are aliased to BNR_CD and BNR_NM so gtypBnr_Rec can
            ' hold them.
            sqlSELECT = sqlSELECT & " KAISYU_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " KAISYU_NM AS BNR_NM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M23_KAISYU "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact collection-method code for direct lookups. The LINE_NO condition that
                ' follows applies in both modes.
                sqlSELECT = sqlSELECT & " KAISYU_CD = '" & Replace(PI_KaisyuCd, "'", "''") & "' AND"
            End If
            ' 最初の検索はデータを1件にする
            sqlSELECT = sqlSELECT & " LINE_NO = 1 AND "

            ' Closes the WHERE clause. The LINE_NO piece before it ends in 'AND ' with a trailing
            ' space, so the concatenation stays valid.
            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.Kaisyu

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code becomes the dialog's starting value.
                gstrFK02_initCd = PI_KaisyuCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "回収方法マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only code and name are returned; other lines of the same method are not read.
                gusrFK02_Kaisyu.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_Kaisyu.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>見積摘要コードを検索します </summary>
    ''' <param name="PI_MitTekiCd">見積摘要コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_MitTekiyo(ByVal PI_MitTekiCd As String, _
                                       ByVal PI_ShowDisp As Boolean) As _
                                       Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_MitTekiCd = Trim(PI_MitTekiCd)

            gusrFK02_MitTekiyo.Initialize()

            ' 見積摘要マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            ' Estimate-remark code and name are aliased to BNR_CD and BNR_NM for the shared record
            ' shape.
            sqlSELECT = sqlSELECT & " MITTEKI_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " MITTEKI_NM AS BNR_NM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M07_MIT_TEKIYO  "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact code for direct lookups; there is no usage filter here.
                sqlSELECT = sqlSELECT & " MITTEKI_CD = '" & Replace(PI_MitTekiCd, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.MitTekiyo

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code becomes the dialog's starting value.
                gstrFK02_initCd = PI_MitTekiCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "見積摘要マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only code and name are set; BNR_KBN stays empty.
                gusrFK02_MitTekiyo.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_MitTekiyo.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

#Region "単品コードの検索"

    ''' <summary>対象とする単品コードの検索条件 </summary>
    Public gusrFK02Multi_Tanpin As New List(Of gtypTanpin_Rec)

#End Region

    ''' <summary>単品を検索します </summary>
    ''' <param name="PI_HinCd">対象とする単品コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <param name="PI_KanriNo">対象とする管理No（前方一致）※省略可</param>
    Public Function FK02_Search_Tanpin(ByVal PI_HinCd As String, _
                                            ByVal PI_KanriNo As String, _
                                            Optional ByVal PI_ShowDisp As Boolean = False) As _
                                            Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim dtsREAD As DataSet = Nothing
        ' Single-unit searches use the second dialog, and always pass it a complete statement.
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        ' Built with a StringBuilder; AppendLine's line breaks act as whitespace in the SQL.
        Dim sbSQL As New StringBuilder
        Dim strMSG As [String] = ""

        Try

            PI_HinCd = Trim(PI_HinCd)
            PI_KanriNo = Trim(PI_KanriNo)

            ' Cleared before querying, so a failed direct lookup leaves no previous unit behind.
            gusrFK02_Tanpin.Initialize()

            ' 単品マスタを検索に設定

            sbSQL.Length = 0

            ' This statement is complete in both modes, and the product code filter is always
            ' applied, so the dialog lists units of one product only.
            sbSQL.AppendLine("SELECT ")

            sbSQL.AppendLine(" TP.*, ")

            ' The product name and short name come through a left join. The product row must exist
            ' for SetTanpinRec's CStr conversion to succeed.
            sbSQL.AppendLine(" HN.HIN_NM, ")
            sbSQL.AppendLine(" HN.HIN_RM, ")

            ' Name of the warehouse in SOUKO_CD, or an empty string when it has no master row.
            sbSQL.AppendLine(" IsNull(SO_INI.SOUKO_RM, '') AS SOUKO_RM, ")
            ' Falls back to the code itself: a unit in warehouse W9 with no W9 master row shows W9
            ' as its current warehouse name.
            sbSQL.AppendLine(" IsNull(SO_NOW.SOUKO_RM, TP.SOUKO_CD_NOW) AS SOUKO_RM_NOW ")

            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M57_TANPIN AS TP ")

            sbSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = TP.HIN_CD AND HN.KAISYA_CD ='" & gstrKaiCd & "' ")
            ' The warehouse table is joined twice under different aliases, once for each warehouse
            ' column of the unit.
            sbSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_INI ON SO_INI.SOUKO_CD = TP.SOUKO_CD AND SO_INI.KAISYA_CD ='" & gstrKaiCd & "' ")
            sbSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NOW ON SO_NOW.SOUKO_CD = TP.SOUKO_CD_NOW AND SO_NOW.KAISYA_CD ='" & gstrKaiCd & "' ")

            sbSQL.AppendLine("WHERE ")
            ' The product code is required in both modes; an empty PI_HinCd matches only rows
            ' whose code is empty.
            sbSQL.AppendLine(" TP.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND ")
            ' The management-number filter is added only when a number is given. Without it, a
            ' direct lookup takes the first unit the query returns for the product.
            If PI_KanriNo <> "" Then
                sbSQL.AppendLine(" TP.KANRI_NO = '" & Replace(PI_KanriNo, "'", "''") & "' AND ")
            End If

            If PI_ShowDisp Then
                ' The dialog lists only units with an empty disposal date; direct lookups also
                ' find disposed units.
                sbSQL.AppendLine(" TP.JOKYAKU_YMD = '' AND ")
            End If

            sbSQL.AppendLine(" TP.KAISYA_CD = '" & gstrKaiCd & "' ")

            If PI_ShowDisp Then

                ' A new list replaces the old one, so references that callers kept to the previous
                ' list keep its old contents.
                gusrFK02Multi_Tanpin = New List(Of gtypTanpin_Rec)
                genmFK02_Mode = FK02Mode.Tanpin

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sbSQL.ToString()
                ' The initial code is set to empty, since the product code already restricts the
                ' query.
                gstrFK02_initCd = ""

                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing

                ' No Exit Try is needed: this If/Else is the last statement in the Try block, so
                ' both branches fall through to Finally.
                If gblnFK02_Select Then
                    ' OK終了の場合
                    rtn = 0
                Else
                    rtn = 100
                End If

            Else
                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read: Inv gives 15, and other failures set the message shown in Finally.
                cnnADODB = gcnnMain.ExecuteAdapter(sbSQL.ToString(), dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strMSG = "単品マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' The first row is mapped through the same helper that other code can use for unit
                ' rows.
                SetTanpinRec(dtsREAD.Tables(0).Rows(0), gusrFK02_Tanpin)

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()
                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()
                End If
            Catch ex As Exception

            End Try

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

    ''' <summary>Dataテーブルの行データを、単品レコードにセットする</summary>
    ''' <param name="PI_dtRow">引き取り元行データの参照渡し</param>
    ''' <param name="PO_TanpinRec">単品レコードの参照渡し</param>
    ''' <remarks></remarks>
    Public Sub SetTanpinRec(ByRef PI_dtRow As Data.DataRow, ByRef PO_TanpinRec As gtypTanpin_Rec)

        ' Reset first. Every column read below must be present and non-null in the row.
        PO_TanpinRec.Initialize()

        PO_TanpinRec.HIN_CD = CStr(PI_dtRow.Item("HIN_CD")).Trim()
        PO_TanpinRec.HIN_NM = CStr(PI_dtRow.Item("HIN_NM")).Trim()
        PO_TanpinRec.HIN_RM = CStr(PI_dtRow.Item("HIN_RM")).Trim()
        PO_TanpinRec.KANRI_NO = CStr(PI_dtRow.Item("KANRI_NO")).Trim()
        PO_TanpinRec.ST_KAZN_YMD = CStr(PI_dtRow.Item("ST_KAZN_YMD")).Trim()
        PO_TanpinRec.SOUKO_CD = CStr(PI_dtRow.Item("SOUKO_CD")).Trim()
        PO_TanpinRec.SOUKO_RM = CStr(PI_dtRow.Item("SOUKO_RM")).Trim()
        PO_TanpinRec.SYUTOKU_YMD = CStr(PI_dtRow.Item("SYUTOKU_YMD")).Trim()
        ' Amount and years convert implicitly from the row's numbers.
        PO_TanpinRec.SYUTOKU_KIN = PI_dtRow.Item("SYUTOKU_KIN")
        PO_TanpinRec.TAIYO_NENSU = PI_dtRow.Item("TAIYO_NENSU")
        PO_TanpinRec.JOKYAKU_YMD = CStr(PI_dtRow.Item("JOKYAKU_YMD")).Trim()
        PO_TanpinRec.SYOZOKU_JIGYOU_CD = CStr(PI_dtRow.Item("SYOZOKU_JIGYOU_CD")).Trim()
        ' The car flags convert implicitly to their enums.
        PO_TanpinRec.CAR_SYU_FL = PI_dtRow.Item("CAR_SYU_FL")
        PO_TanpinRec.CAR_KEI_FL = PI_dtRow.Item("CAR_KEI_FL")
        PO_TanpinRec.CAR_LISENCE_NO = CStr(PI_dtRow.Item("CAR_LISENCE_NO")).Trim()
        PO_TanpinRec.CAR_NAME = CStr(PI_dtRow.Item("CAR_NAME")).Trim()
        PO_TanpinRec.CAR_COLOR = CStr(PI_dtRow.Item("CAR_COLOR")).Trim()
        PO_TanpinRec.COMMENT = CStr(PI_dtRow.Item("COMMENT")).Trim()
        ' 画面表示用も一緒にセット

        PO_TanpinRec.SOUKO_CD_NOW = CStr(PI_dtRow.Item("SOUKO_CD_NOW")).Trim()
        ' Comes from the IsNull fallback in the query, so it is never NULL even when the current
        ' warehouse is unknown.
        PO_TanpinRec.SOUKO_RM_NOW = CStr(PI_dtRow.Item("SOUKO_RM_NOW")).Trim()

    End Sub

    ''' <summary>整備分類コードを検索します </summary>
    ''' <param name="PI_SeibiBnrCd">整備分類コード（前方一致）</param>
    ''' <param name="PI_ShowDisp">検索ダイアログを開く場合はTrue</param>
    ''' <remarks>単純なDB検索をする場合、検索ダイアログを開くかどうか選択できます</remarks>
    Public Function FK02_Search_SeibiBnr(ByVal PI_SeibiBnrCd As String, _
                                         ByVal PI_ShowDisp As Boolean) As _
                                         Integer

        Dim cnnADODB As Com01Def.Com01Err
        Dim sqlSELECT As String
        Dim dtsREAD As DataSet = Nothing
        Dim frmFK02_002 As FRM_FK02_002 = Nothing
        Dim rtn As Integer = -255

        Dim strERR_MSG As String = ""
        Try

            PI_SeibiBnrCd = Trim(PI_SeibiBnrCd)

            gusrFK02_SeibiBnr.Initialize()

            ' 整備分類マスタを検索に設定

            sqlSELECT = ""

            ' SELECT句
            sqlSELECT = sqlSELECT & "SELECT"
            ' Maintenance-classification code and name are aliased to BNR_CD and BNR_NM for the
            ' shared record shape.
            sqlSELECT = sqlSELECT & " SEIBI_BNR_CD AS BNR_CD, "
            sqlSELECT = sqlSELECT & " SEIBI_BNR_NM AS BNR_NM "

            ' FROM句
            sqlSELECT = sqlSELECT & "FROM"
            sqlSELECT = sqlSELECT & " M72_SEIBI_BNR "

            ' WHERE句
            sqlSELECT = sqlSELECT & "WHERE"

            If PI_ShowDisp Then
            Else
                ' Exact code for direct lookups; there is no usage filter here.
                sqlSELECT = sqlSELECT & " SEIBI_BNR_CD = '" & Replace(PI_SeibiBnrCd, "'", "''") & "' AND"
            End If

            sqlSELECT = sqlSELECT & " KAISYA_CD = '" & gstrKaiCd & "' "

            If PI_ShowDisp Then

                ' Recorded only for the dialog path.
                genmFK02_Mode = FK02Mode.SeibiBnr

                ' DB検索をSQL文せっていSQL文して検索ダイアログの表示
                gblnFK02_Select = False
                gstrFK02_Sql = sqlSELECT
                ' The typed code becomes the dialog's starting value.
                gstrFK02_initCd = PI_SeibiBnrCd
                frmFK02_002 = New FRM_FK02_002
                frmFK02_002.ShowDialog()
                frmFK02_002.Dispose()
                frmFK02_002 = Nothing
                If gblnFK02_Select Then
                    ' OK終了の場合

                    rtn = 0
                    Exit Try

                End If

                rtn = 100
                Exit Try

            Else

                ' DB検索を実行し、結果の1行目をレコードに設定

                ' データセッティ配列に例外処理のため明示的に代入
                dtsREAD = New DataSet
                ' Direct read with the usual 15/-255 mapping.
                cnnADODB = gcnnMain.ExecuteAdapter(sqlSELECT, dtsREAD, "")
                If cnnADODB <> Com01Err.Ok Then
                    If cnnADODB = Com01Err.Inv Then
                        rtn = 15
                    Else
                        strERR_MSG = "整備分類マスタの読み込みに失敗しました。"
                    End If
                    Exit Try
                End If

                ' Only code and name are set on gusrFK02_SeibiBnr.
                gusrFK02_SeibiBnr.BNR_CD = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_CD")).Trim()
                gusrFK02_SeibiBnr.BNR_NM = CStr(dtsREAD.Tables(0).Rows(0).Item("BNR_NM")).Trim()

                dtsREAD.Dispose()
                dtsREAD = Nothing

                rtn = 0
                Exit Try

            End If

        Catch ex As Exception

            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strERR_MSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString() & vbNewLine & sf.GetMethod.Name

        Finally

            ' 検索ダイアログを開放
            Try
                If frmFK02_002 IsNot Nothing Then
                    frmFK02_002.Dispose()

                End If
            Catch ex As Exception

            End Try

            ' DB検索結果を開放
            Try
                If dtsREAD IsNot Nothing Then
                    dtsREAD.Dispose()

                End If
            Catch ex As Exception

            End Try

            If strERR_MSG <> "" Then
                MessageBox.Show(strERR_MSG, C_MODULE_NAME, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return rtn

    End Function

#End Region

    ''' <summary>
    ''' Contact record. In VB, a Dim list with one As clause makes all three members String, and Dim
    ''' inside a Structure declares public fields.
    ''' </summary>
    Public Structure gtypGotantou_Rec
        Dim GOTANTOU_CD, GOTANTOU_NM, TEL As String
    End Structure
    ''' <summary>
    ''' Holds the latest contact result; each call replaces it whole rather than field by field.
    ''' </summary>
    Public gusrFK02_Gotantou As gtypGotantou_Rec

    ''' <summary>The customer's contact PI_Cd into gusrFK02_Gotantou, picked from a list when PI_ShowDisp. 0: found, 15: none, 100: cancelled, -255: error.</summary>
    Public Function FK02_Search_Gotantou(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByVal PI_ShowDisp As Boolean, ByVal PI_SiyoKbnCond As FK02.FK02Siyokbn) As Integer
        Dim ds As New DataSet
        ' Reset to empty strings before querying, so an error or a cancel leaves a blank contact.
        gusrFK02_Gotantou = New gtypGotantou_Rec With {.GOTANTOU_CD = "", .GOTANTOU_NM = "", .TEL = ""}
        ' Parameterized query. @S, passed as CInt of FK02Siyokbn, works like this: 0 keeps every
        ' contact, 1 keeps SIYO_KBN 1, and 2 keeps SIYO_KBN 0. The code condition is appended only
        ' for direct lookups, although @C is bound in both cases. ORDER BY puts the contacts in
        ' code order, which is also the order of the list below.
        Select Case gcnnMain.ExecuteAdapterPrm("SELECT GOTANTOU_CD, GOTANTOU_NM, TEL FROM M81_GOTANTOU WHERE KAISYA_CD = @K AND TOKSK_CD = @T AND (@S = 0 OR (@S = 1 AND SIYO_KBN = 1) OR (@S = 2 AND SIYO_KBN = 0))" &
                If(PI_ShowDisp, "", " AND GOTANTOU_CD = @C") & " ORDER BY GOTANTOU_CD", ds, "@K", gstrKaiCd, "@T", PI_TokskCd.Trim, "@S", CInt(PI_SiyoKbnCond), "@C", PI_Cd.Trim)
            ' Returns the Com01Err.Inv value itself, whereas the string-built searches return the
            ' literal 15 for the same outcome.
            Case Com01Err.Inv : Return Com01Err.Inv
            ' Any other non-Ok result maps to -255, and no message box is shown.
            Case Is <> Com01Err.Ok : Return -255
        End Select
        ' i stays 0 in direct mode, so the first row in code order is taken.
        Dim t As DataTable = ds.Tables(0), i As Integer = 0
        If PI_ShowDisp Then
            ' The picker is built in code here instead of using FRM_FK02_001 or FRM_FK02_002. Each
            ' item reads the code, two spaces, then the name.
            Dim lst As New ListBox With {.Dock = DockStyle.Fill}
            ' Items are added in row order, so a list index is also a row index into t.
            For Each r As DataRow In t.Rows
                lst.Items.Add(r("GOTANTOU_CD").ToString.Trim & "  " & r("GOTANTOU_NM").ToString.Trim)
            Next
            Using frm As New Form With {.Text = "御担当者参照", .StartPosition = FormStartPosition.CenterParent}
                ' Docking lays controls out from the last in the collection to the first, so the
                ' button claims the bottom edge and the list fills what remains. A button whose
                ' DialogResult is OK closes the modal form with that result.
                frm.Controls.AddRange({lst, New Button With {.Text = "選択", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}})
                ' Double-clicking an item also closes the form with OK.
                AddHandler lst.DoubleClick, Sub() frm.DialogResult = DialogResult.OK
                ' A form closed any other way, or OK with nothing selected, returns 100. Using
                ' still disposes the form on this early return.
                If frm.ShowDialog() <> DialogResult.OK OrElse lst.SelectedIndex < 0 Then Return 100
            End Using
            ' The selected position maps directly to the same row of t.
            i = lst.SelectedIndex
        End If
        ' Values are trimmed. TEL comes from the row even though the list shows only code and
        ' name.
        gusrFK02_Gotantou = New gtypGotantou_Rec With {.GOTANTOU_CD = t.Rows(i)("GOTANTOU_CD").ToString.Trim, .GOTANTOU_NM = t.Rows(i)("GOTANTOU_NM").ToString.Trim, .TEL = t.Rows(i)("TEL").ToString.Trim}
        Return 0
    End Function

End Module
