' Holds the data shapes for a purchase slip and the routines that spread tax rounding remainders
' over its lines and rebuild its consumption-tax lines. The slip is a header carrying a list of
' detail lines, alongside search and update helper records. SetBdList_DenpyoZei is the main path:
' it numbers new detail lines, passes them to FK22_AddToTotalByZeirit_Sir and
' FK22_CalcDenpyoZei_Sir, writes the per-rate remainders back onto matching lines, and, for
' slip-level exclusive tax, appends one tax line per nonzero rate. It needs both the edited header
' and the previously stored one, whose highest MEI_SEQ and old tax lines decide which lines are
' marked Add, Upd or Del in KousinSiji. The methods that return Integer give 0 on success, or -255
' with PO_ErrMsg filled when an exception is caught.
Partial Public Class CLS_D31_Sir

#Region "型、定数"

    ''' <summary>仕入伝票総括データ保持用 構造体</summary>
    Public Structure gtypSirBd2
        Dim ExistLine As Boolean
        Dim KAZEI_CD As String          '課税区分コード
        Dim KAZEI_RM As String          '課税区分略称
        Dim ZEIRIT As Integer           '税率
        Dim TANKA As Decimal            '単価
        Dim KIN As Decimal              '金額
        Dim ZEIOFF As Decimal           '税込対象額
        Dim ZEI As Decimal              '税額
        Dim IKKATUZEI As Decimal        '一括税額（＝消費税額)
        Dim CNTER As Integer
        Dim KousinSiji As enmKouSiji
        ''' <summary>
        ''' Resets to an empty record, with strings "", amounts 0, CNTER -1 and KousinSiji Skip, so
        ''' an untouched record carries no Add, Upd or Del instruction.
        ''' </summary>
        Public Sub Initialize()
            Me.ExistLine = False
            Me.KAZEI_CD = ""
            Me.KAZEI_RM = ""
            Me.ZEIRIT = 0
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
        End Sub
    End Structure

    ''' <summary>仕入伝票単価情報保持クラス</summary>
    Public Structure gtypSirBd
        ''' <summary>
        ''' Lines with DelChk True get no new MEI_SEQ and receive no rounding remainder in
        ''' SetBdList_DenpyoZei, but they are still fed to FK22_AddToTotalByZeirit_Sir when the
        ''' totals are rebuilt.
        ''' </summary>
        Dim DelChk As Boolean
        ''' <summary>
        ''' A value of 0 means the line has no number yet; SetBdList_DenpyoZei gives such lines the
        ''' next number after the highest MEI_SEQ found in the old and current lists, and it matches
        ''' old tax lines to current ones by this value.
        ''' </summary>
        Dim MEI_SEQ As Integer         '明細SEQ
        ''' <summary>
        ''' Values at or above gunyTAX_LAST_LINE_NO mark a consumption-tax line;
        ''' FindIndex_SameZeiLine and the old-tax-line scan in SetBdList_DenpyoZei both rely on that
        ''' threshold, and generated tax lines are numbered upward from it.
        ''' </summary>
        Dim LINE_NO As Integer     '行SEQ
        ''' <summary>
        ''' SetBdList_DenpyoZei compares this after Trim, so it must not be Nothing there: a Nothing
        ''' value throws, the Catch takes over and the call returns -255. Initialize sets it to an
        ''' empty string.
        ''' </summary>
        Dim DENKU_CD As String         '伝区CD
        Dim JDATA_NO As Integer         '受注データNo
        Dim JYU_NO As String         '受注No
        Dim JMEI_SEQ As Integer     '受注明細SEQ
        Dim JLINE_NO As Integer     '受注行SEQ
        Dim HDATA_NO As Integer         '引取データNo
        Dim HTU_NO As String         '引取No
        Dim CNTER_Htu As Integer            '保管カウンタ
        Dim HMEI_SEQ As Integer         '引取明細SEQ
        Dim HLINE_NO As Integer         '引取行SEQ
        Dim SOUKO_CD As String         '倉庫CD
        Dim HIN_CD As String         '品名CD
        Dim HIN_NM1 As String         '品名1
        Dim KIKAKU As String         '規格
        Dim HIN_SYU_CD As String         '品種CD
        Dim KAZEI_CD As String         '課税区分コード
        Dim ZEIRIT As Integer         '税率
        Dim SUR As Decimal         '数量
        Dim TANI_NM As String         '単位名
        Dim TANKA As Decimal         '単価
        Dim TANKA_ZEIOFF As Decimal         '単価外消費税額
        Dim KIN As Decimal         '金額
        Dim ZEIOFF As Decimal         '税込対象額
        Dim ZEI As Decimal         '税額
        ''' <summary>
        ''' On ordinary lines under inclusive tax, the remainder pass in SetBdList_DenpyoZei copies
        ''' the adjusted IKKATUZEI into KAIK_IKKATUZEI; on 114 lines it copies it into
        ''' MIHA_IKKATUZEI instead.
        ''' </summary>
        Dim IKKATUZEI As Decimal         '一括税額
        Dim KAIK_IKKATUZEI As Decimal         '回収一括税額
        Dim MIHA_IKKATUZEI As Decimal         '未払一括税額
        Dim SYUKKA_DATA_NO As Integer         '出荷データNo
        Dim URI_DATA_NO As Integer         '売上データNo
        Dim URI_MEI_SEQ As Integer         '売上明細SEQ
        Dim KENSYU_DATA_NO As Integer         '検種データNo
        Dim KENSYU_MEI_SEQ As Integer         '検種明細SEQ
        Dim SIME_YMD_AUTO As String         '締年月日_自動(詳細の場合、各締年月日を記録する用)
        Dim TUKISU As Integer         '月数
        Dim NISSU As Integer         '日数
        Dim KIKAN_FROM As String         '期間From
        Dim KIKAN_TO As String         '期間To
        Dim BIKOU As String         '備考
        Dim CHECK_MK As Integer         'チェックマーク
        Dim TRK_YMD As String         '登録日
        Dim MNT_YMD As String         '最終メンテ日
        Dim CHG_YMD As String         '項目Chg日
        Dim INPMAN As String         '入力担当者ｺｰﾄﾞ
        Dim CNTER As Integer         'カウンター
        Dim HMeiNoukiYmd As String         '明細引取納期日
        Dim HtuSur As Decimal         '明細引取納品数
        Dim HtuKin As Decimal         '明細引取納品額(税込)
        Dim NYUUKA_FL As genmNyuukaFl        '入荷ﾌﾗｸﾞ（1:入荷済　2:未入荷）
        Dim NyuukaCnt_Other As Integer      '他引取の入荷ﾌﾗｸﾞ（1:入荷済がある　2:未入荷のみ）
        Dim NyuukaSur_Other As Decimal      '他引取の入荷済みの数量
        Dim NyuukaKin_Other As Decimal      '他引取の入荷済みの金額
        ''' <summary>
        ''' On tax lines SetBdList_DenpyoZei sets Upd when an old line with the same tax code and
        ''' rate is reused, Add for a newly numbered line, and Del for an old tax line that is no
        ''' longer present.
        ''' </summary>
        Dim KousinSiji As enmKouSiji
        ''' <summary>
        ''' This is a nested structure, so it is copied by value along with the line and reset by
        ''' the line's own Initialize.
        ''' </summary>
        Dim KihonLine As gtypSirBd2
        '以下は、関連テーブルから取得し格納するフィールド
        Dim DENKU_RM As String         '伝区略名
        Dim SOUKO_RM As String         '倉庫略名
        Dim HIN_SYU_RM As String         '品種略名
        Dim HIN_SYU_BNR As genmHinSyuBnr       '品種部ﾌﾗｸﾞ(1:売上仕入　2:請求)
        Dim KAZEI_RM As String         '課税区分略称
        '### 2024/09/06 ADD S -------------------------------------------------------------------------------------------------
        Dim D11_URI_DEN_NO As Integer         '伝票番号
        Dim D53_KENSYU_NO As Integer         '検収番号
        Dim KensyuHinCd As String         '検収品名CD
        Dim KensyuHinNm As String         '検収品名
        '### 2024/09/06 ADD E -------------------------------------------------------------------------------------------------

        Dim Hin_JIGYOU_CD As String           '品名 事業ｺｰﾄﾞ
        Dim Hin_SYOKEIHI_FL As Integer           '品名 消化器ﾒｰｶｰFL
        Dim Hin_KAZEI_SIRCD As String           '品名 課税区分(課税仕入)
        Dim Hin_ZAIKO_YOUHI As genmZaikoYouhi    '品名 在庫要否FL
        Dim Hin_TANPIN_FL As Boolean             '品名 単品管理FL
        Dim Hin_JISYA_TASYA_FL As genmJisyaTasyaFl   '自社/他社ﾌﾗｸﾞ
        ''' <summary>
        ''' Besides blanking everything, this sets the enum defaults: NYUUKA_FL Mi, HIN_SYU_BNR
        ''' Hanbai, Hin_ZAIKO_YOUHI NotNeed and Hin_JISYA_TASYA_FL Jisya. SetBdList_DenpyoZei starts
        ''' every new tax line from here, and since SetBd_DenSotoLine does not set KIN, ZEIOFF or
        ''' ZEI, a fresh tax line keeps zeros in them.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False
            Me.MEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            Me.JLINE_NO = 0
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.CNTER_Htu = -1
            Me.HMEI_SEQ = 0
            Me.HLINE_NO = 0
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.TANKA = 0
            Me.TANKA_ZEIOFF = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.KAIK_IKKATUZEI = 0
            Me.MIHA_IKKATUZEI = 0
            Me.SYUKKA_DATA_NO = 0
            Me.URI_DATA_NO = 0
            Me.URI_MEI_SEQ = 0
            Me.KENSYU_DATA_NO = 0
            Me.KENSYU_MEI_SEQ = 0
            Me.SIME_YMD_AUTO = ""
            Me.TUKISU = 0
            Me.NISSU = 0
            Me.KIKAN_FROM = ""
            Me.KIKAN_TO = ""
            Me.BIKOU = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.HMeiNoukiYmd = ""
            Me.HtuSur = 0
            Me.HtuKin = 0
            Me.NYUUKA_FL = genmNyuukaFl.Mi
            Me.NyuukaCnt_Other = 0
            Me.NyuukaSur_Other = 0
            Me.NyuukaKin_Other = 0
            Me.KousinSiji = enmKouSiji.Skip
            Me.KihonLine.Initialize()
            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = genmHinSyuBnr.Hanbai
            Me.KAZEI_RM = ""
            '### 2024/09/06 ADD S -------------------------------------------------------------------------------------------------
            Me.D11_URI_DEN_NO = 0
            Me.D53_KENSYU_NO = 0
            Me.KensyuHinCd = ""
            Me.KensyuHinNm = ""
            '### 2024/09/06 ADD E -------------------------------------------------------------------------------------------------

            Me.Hin_JIGYOU_CD = ""
            Me.Hin_SYOKEIHI_FL = 0
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
            Me.Hin_TANPIN_FL = False
            Me.Hin_JISYA_TASYA_FL = genmJisyaTasyaFl.Jisya
        End Sub
        ''' <summary>
        ''' MemberwiseClone boxes a copy of this structure and CType unboxes it. Every field is a
        ''' value type, a String or the nested KihonLine structure, so the result shares nothing
        ''' mutable with the source.
        ''' </summary>
        Public Function Clone() As gtypSirBd
            Return CType(Me.MemberwiseClone(), gtypSirBd)
        End Function
    End Structure

    ''' <summary>仕入伝票ヘッダ情報保持クラス</summary>
    Public Structure gtypSirHd
        Dim KAISYA_CD As String      '会社コード
        Dim DATA_NO As Integer      'データ№
        Dim SETL_YMD As String      '決済予定日
        Dim MON_SIMYMD As String      '売上計上月末日付
        Dim DEN_YMD As String      '伝票日付
        Dim HAIT_YMD As String      '配送日付
        Dim DEN_NO As Integer      '伝票No
        Dim SIHSK_CD As String      '仕入締CD
        Dim SIRSK_CD As String      '仕入先CD
        Dim SIRSK_NM1 As String      '仕入先名1
        Dim SIRSK_NM2 As String      '仕入先名2
        Dim GOTANTOU As String      'ご担当者
        Dim GENKAKE_FL As genmGenKakeFl     '現掛フラグ（0:現金　1:掛）※初期値=1
        ''' <summary>
        ''' SetHasuuZei_SyokeihiNasi reads this field and treats DenUti as inclusive and every other
        ''' value as exclusive. SetBdList_DenpyoZei takes its flag as a separate argument instead.
        ''' </summary>
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim HDATA_NO As Integer      '引取データNo
        Dim HTU_NO As String      '引取№
        Dim TAN_CD As String      '担当者CD
        Dim BUKA_CD As String      '部課CD
        Dim JIGYOU_CD As String      '事業ｺｰﾄﾞ
        Dim TOKSK_CD As String      '取引先CD
        Dim GENBA_CD As String      '現場ｺｰﾄﾞ
        Dim POST_NO As String      '郵便番号
        Dim ADR1 As String      '住所１
        Dim ADR2 As String      '住所２
        Dim TELNO As String      '電話番号　
        Dim SIME_YMD As String      '締年月日
        Dim KEIJO_FL As genmKeijoFl       '経理計上フラグ（0:未　1:済）
        Dim TEKI_CD As String      '摘要CD
        Dim TEKI_NM As String      '摘要内容
        Dim MEMO As String      'メモ
        Dim FILE_PATH As String      '添付パス
        Dim SIME_SAKUSEI_FL As Integer      '締年月日作成済フラグ（0:未　1:済）
        Dim CHECK_FL As Integer      'チェックフラグ
        Dim DEN_FL As Integer      '伝票区分フラグ
        Dim TENSO_FL As genmTensoFl       '転送フラグ（0:未　1:済）
        Dim TOTAL_KIN As Decimal      '合計金額
        Dim LINE_CNT As Integer      '行数
        Dim TRK_YMD As String      '登録日
        Dim MNT_YMD As String      '最終メンテ日
        Dim CHG_YMD As String      '項目Chg日
        Dim INPMAN As String      '入力担当者＿コード
        Dim CNTER As Integer      'カウンター
        Dim CNTER_Htu As Integer      '引取のカウンタ
        Dim KNG_HSU_FL As genmKngHsuFl       '金額端数処理フラグ（0:切り捨て　1:四捨五入）
        Dim TAX_HSU_FL As genmTaxHsuFl       '消費税額端数処理方法（0:切り捨て　1:四捨五入）
        Dim CNTER_Sir As Integer
        ''' <summary>
        ''' Detail lines are structures, so an element cannot be changed in place through Bd(i);
        ''' code copies it out, edits the copy and assigns it back, as every loop here does.
        ''' </summary>
        Dim Bd As List(Of gtypSirBd)
        Dim KousinSiji As enmKouSiji
        Dim SIRSK_RM As String      '仕入先略名
        Dim Sih_SHA_SIM_YMD As String      '締年月日（社内）
        '以下は、関連テーブルから取得し格納するフィールド
        Dim TAN_RM As String      '担当者名
        Dim JIGYOU_RM As String      '事業略名
        Dim INPMAN_RM As String      '入力者名
        '以下は、詳細の場合
        Dim Max_MEI_SEQ As Integer
        Dim AzureFilePath As String     'Azure検収ファイルパス
        Dim AutoMake_KesaiYoteiData As enmAutoMakeKesaiYotei '相殺予定＆回収予定の自動作成フラグ
        Dim GokeiKin_for_KesaiYoteiData As Decimal ' 相殺予定の自動作成に使う返品合計金額
        Dim UtiKaikKin_for_KesaiYoteiData As Decimal ' 相殺元回収予定の自動作成に使う（内）回収金額
        Dim UtiMihaKin_for_KesaiYoteiData As Decimal ' 相殺元回収予定の自動作成に使う（内）支払金額

        '銀行関連
        Dim KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu    '回収予定する銀行レコード

        ''' <summary>
        ''' Defaults GENKAKE_FL to Kake and TAX_PROC_FL to SeiqSoto; when SeiqSoto is passed to
        ''' SetBdList_DenpyoZei, it neither distributes remainders nor builds tax lines, and it
        ''' marks old tax lines Del. Bd gets a new empty list, so the header never shares lines with
        ''' a previous one.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.DATA_NO = 0
            Me.SETL_YMD = ""
            Me.MON_SIMYMD = ""
            Me.DEN_YMD = ""
            Me.HAIT_YMD = ""
            Me.DEN_NO = 0
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.GOTANTOU = ""
            Me.GENKAKE_FL = genmGenKakeFl.Kake
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.TOKSK_CD = ""
            Me.GENBA_CD = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
            Me.SIME_YMD = ""
            Me.KEIJO_FL = genmKeijoFl.Mi
            Me.TEKI_CD = ""
            Me.TEKI_NM = ""
            Me.MEMO = ""
            Me.FILE_PATH = ""
            Me.SIME_SAKUSEI_FL = 0
            Me.CHECK_FL = 0
            Me.DEN_FL = 0
            Me.TENSO_FL = genmTensoFl.Mi
            Me.TOTAL_KIN = 0
            Me.LINE_CNT = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.CNTER_Htu = -1
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.CNTER_Sir = -1
            Me.Bd = New List(Of gtypSirBd)
            Me.Bd.Clear()
            Me.KousinSiji = enmKouSiji.Skip
            Me.SIRSK_RM = ""
            Me.Sih_SHA_SIM_YMD = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""
            Me.Max_MEI_SEQ = 0
            Me.AzureFilePath = ""
            Me.AutoMake_KesaiYoteiData = enmAutoMakeKesaiYotei.None
            Me.GokeiKin_for_KesaiYoteiData = 0
            Me.UtiKaikKin_for_KesaiYoteiData = 0
            Me.UtiMihaKin_for_KesaiYoteiData = 0

            Me.KaisyuMstRec.Initialize()
        End Sub
        ''' <summary>
        ''' Builds two independent copies of the line list, one for the returned header and one that
        ''' replaces this header's own Bd. Afterwards neither header shares a list with whoever held
        ''' the old Bd reference. With 3 lines this makes six line Clone calls.
        ''' </summary>
        Public Function Clone() As gtypSirHd
            Dim ret As gtypSirHd = CType(Me.MemberwiseClone(), gtypSirHd)
            Dim newBds As New List(Of gtypSirBd)
            Dim newBds2 As New List(Of gtypSirBd)
            For i As Integer = 0 To Bd.Count - 1
                newBds.Add(Bd(i).Clone)
                newBds2.Add(Bd(i).Clone)
            Next
            Bd = newBds
            ret.Bd = newBds2
            Return ret
        End Function
    End Structure

    ''' <summary>仕入伝票検索パラメータ保持用 構造体</summary>
    Structure gtypSearch
        '### 2019/11/12 S-------------------------------------------------------------------------------------------------
        Dim DataNo_Fr As Integer                '伝票データNo（自）
        Dim DataNo_To As Integer                '伝票データNo（至）
        Dim DataNo_CSV As String                '伝票データNo('WHERE句"IN"リスト形式（"123,456,789"等）での指定（省略可）　※別画面:受注伝票参照等から来た場合)
        '### 2019/11/12 E-------------------------------------------------------------------------------------------------
        Dim DenNo_Fr As String                  '伝票No（自）
        Dim DenNo_To As String                  '伝票No（至）
        Dim GenkakeFl As genmGenKakeFl          '現掛ﾌﾗｸﾞ
        Dim HDataNo_Fr As Integer               '引取データNo（自）
        Dim HDataNo_To As Integer               '引取データNo（至）
        Dim HtuNo_Fr As String                  '引取No（自）
        Dim HtuNo_To As String                  '引取No（至）
        Dim SihskCd As String                   '仕入先ｺｰﾄﾞ
        Dim SirskCd As String                   '仕入先ｺｰﾄﾞ
        Dim TanCd As String                     '担当者ｺｰﾄﾞ
        Dim DenYmd_Fr As String                 '伝票日付（自）
        Dim DenYmd_To As String                 '伝票日付（至）
        Dim SimeYmd_Fr As String                '締年月日（自）
        Dim SimeYmd_To As String                '締年月日（至）
        Dim SimeYmdInit_Fr As String            '締年月日_初期表示（の自:TextBox値）
        Dim SimeYmdInit_To As String            '締年月日_初期表示（の至:TextBox値）
        Dim SimeYmdInit_Ato As String           '締年月日_初期表示_後   ※2020/08/04  追加：当日までの後（TextBox値を"YYYYMMDD"にした値）
        Dim SimeYmdInit_Jogai As String         '締年月日_初期表示_除外 ※2020/08/20  追加：当日までの後（TextBox値を"YYYYMMDD"にした値）
        '### 2019/11/12 S-------------------------------------------------------------------------------------------------
        Dim Inpman As String                    '入力者ｺｰﾄﾞ
        '### 2019/11/12 E-------------------------------------------------------------------------------------------------
        Dim OrderBy As String

        ''' <summary>
        ''' GenkakeFl starts at None here, while the slip header defaults to Kake.
        ''' </summary>
        Public Sub Initialize()
            '### 2019/11/12 S-------------------------------------------------------------------------------------------------
            Me.DataNo_Fr = 0
            Me.DataNo_To = 0
            Me.DataNo_CSV = ""
            '### 2019/11/12 E-------------------------------------------------------------------------------------------------
            Me.DenNo_Fr = ""
            Me.DenNo_To = ""
            Me.GenkakeFl = genmGenKakeFl.None
            Me.HDataNo_Fr = 0
            Me.HDataNo_To = 0
            Me.HtuNo_Fr = ""
            Me.HtuNo_To = ""
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.SimeYmd_Fr = ""
            Me.SimeYmd_To = ""
            Me.SimeYmdInit_Fr = ""
            Me.SimeYmdInit_To = ""
            Me.SimeYmdInit_Ato = ""
            Me.SimeYmdInit_Jogai = ""
            '### 2019/11/12 S-------------------------------------------------------------------------------------------------
            Me.Inpman = ""
            '### 2019/11/12 E-------------------------------------------------------------------------------------------------
            Me.OrderBy = ""
        End Sub
    End Structure

    ''' <summary>引取更新リスト</summary>
    Private Structure typHtuUpd
        Dim HDATA_NO As Integer
        Dim CNTER As Integer
        Dim HMEI_SEQ As List(Of Integer)
        ''' <summary>
        ''' Each record gets its own new HMEI_SEQ list, so two initialized records never add into
        ''' the same list.
        ''' </summary>
        Public Sub Initialize()
            Me.HDATA_NO = 0
            Me.CNTER = -1
            Me.HMEI_SEQ = New List(Of Integer)
            Me.HMEI_SEQ.Clear()
        End Sub
    End Structure

    ''' <summary>回収予定MST更新用リスト</summary>
    Private Structure typKaisyuYotei
        Dim KAISYA_CD As String
        Dim SIHSK_CD As String
        Dim DATA_NO As Integer
        Dim SIME_YMD As String
        Dim KAISYU_YMD As String
        Dim KAISYU_SYU_FL As genmKaisyuSyuFl
        Dim KAISYU_KIN As Decimal
        Dim UTI_KAIK_KIN As Decimal
        Dim UTI_MIHA_KIN As Decimal
        ''' <summary>
        ''' KAISYU_SYU_FL starts at Nasi and every amount at zero.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.SIHSK_CD = ""
            Me.DATA_NO = 0
            Me.SIME_YMD = ""
            Me.KAISYU_YMD = ""
            Me.KAISYU_SYU_FL = genmKaisyuSyuFl.Nasi
            Me.KAISYU_KIN = 0
            Me.UTI_KAIK_KIN = 0
            Me.UTI_MIHA_KIN = 0
        End Sub
    End Structure


#End Region

#Region "関数"

    ''' <summary>
    ''' Applies each per-rate remainder (HasuuZei) to one detail line of PO_OneHd. Both arguments
    ''' are ByRef structures, so the edited lines land directly in the caller's header.
    ''' </summary>
    Private Function SetHasuuZei_SyokeihiNasi(ByRef PO_ListZeirit As List(Of typTotalByZeirit_Sir), _
                                              ByRef PO_OneHd As gtypSirHd, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 if an exception is caught; only a run that completes both loops
        ' sets 0.
        SetHasuuZei_SyokeihiNasi = -255

        Dim WW_Bd As New gtypSirBd

        Try
            PO_ErrMsg = ""

            For i As Integer = 0 To PO_ListZeirit.Count - 1
                ' Totals with no remainder are skipped, so lines of those rates stay as they are.
                If PO_ListZeirit(i).HasuuZei <> 0 Then

                    ' Only the first line not marked Del whose tax code and rate both match
                    ' receives the remainder; DENKU_CD is not compared. The Exit For leaves only
                    ' this inner loop, so the next rate is still processed.
                    For j As Integer = 0 To PO_OneHd.Bd.Count - 1
                        If PO_OneHd.Bd(j).KousinSiji <> enmKouSiji.Del Then
                            WW_Bd = PO_OneHd.Bd(j)

                            '同じ伝区×課税区分×税率の行がある場合、それに按分端数を適用
                            If PO_ListZeirit(i).KAZEI_CD = WW_Bd.KAZEI_CD _
                                   AndAlso PO_ListZeirit(i).ZEIRIT = WW_Bd.ZEIRIT Then

                                ' Under inclusive tax the remainder moves from the taxable part to
                                ' the tax part: with HasuuZei 1, ZEIOFF 1000 and ZEI 90 become 999
                                ' and 91, and IKKATUZEI follows ZEI to 91. Under exclusive tax
                                ' only ZEI rises.
                                If PO_OneHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    '内税の場合
                                    WW_Bd.ZEIOFF -= PO_ListZeirit(i).HasuuZei
                                    WW_Bd.ZEI += PO_ListZeirit(i).HasuuZei
                                    WW_Bd.IKKATUZEI = WW_Bd.ZEI
                                Else
                                    '外税の場合
                                    WW_Bd.ZEI += PO_ListZeirit(i).HasuuZei
                                End If
                                '仕入1Bd行データ更新
                                PO_OneHd.Bd(j) = WW_Bd

                                Exit For

                            End If
                        End If
                    Next

                End If
            Next

            SetHasuuZei_SyokeihiNasi = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message ends with the declaring
            ' type and this method's name, while the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>指定された伝区×課税区分の行が存在したら、そのｲﾝﾃﾞｯｸｽ(配列順番)を返す</summary>
    ''' <param name="PI_sirHd"></param>
    ''' <param name="PI_kazeiCd"></param>
    ''' <returns></returns>
    Private Function FindIndex_SameZeiLine(ByRef PI_sirHd As gtypSirHd, _
                                           ByRef PI_kazeiCd As String) As Integer

        ' Returns the first index whose LINE_NO is at or above gunyTAX_LAST_LINE_NO and whose
        ' KAZEI_CD equals the argument, or -1 when none matches or Bd is empty. Rate and DENKU_CD
        ' are not compared, so among two tax lines with one code but different rates, the lower
        ' index wins.
        FindIndex_SameZeiLine = -1

        For i As Integer = 0 To PI_sirHd.Bd.Count - 1
            If PI_sirHd.Bd(i).LINE_NO >= gunyTAX_LAST_LINE_NO _
                AndAlso PI_sirHd.Bd(i).KAZEI_CD = PI_kazeiCd Then

                FindIndex_SameZeiLine = i
                Exit For
            End If
        Next

    End Function


    '要点・・・Bd2行の編集に必要な項目が何かを考えて、それを引数にすること
    ''' <summary>仕入伝票入力　画面表示用の総括データを再算出する</summary>
    ''' <param name="PI_TaxProcFl"></param>
    ''' <param name="PI_TaxHsuFl"></param>
    ''' <param name="PI_GenKakeFl"></param>
    ''' <param name="PI_ZeiCyoseiAri"></param>
    ''' <param name="PI_TotalByZeirit"></param>
    ''' <param name="PO_Hd"></param>
    ''' <param name="PO_Hd_old"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function SetBdList_DenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl _
                                 , ByVal PI_TaxHsuFl As genmTaxHsuFl _
                                 , ByVal PI_GenKakeFl As genmGenKakeFl _
                                 , ByRef PI_ZeiCyoseiAri As Boolean _
                                 , ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit_Sir) _
                                 , ByRef PO_Hd As gtypSirHd _
                                 , ByRef PO_Hd_old As gtypSirHd _
                                 , ByRef PO_ErrMsg As String _
                                  ) As Integer
        ' PO_Hd.Bd is edited and appended to in place, so when an exception lands in the Catch the
        ' list may already be partly updated, even though the result is -255.
        SetBdList_DenpyoZei = -255

        ' This holds the running highest MEI_SEQ; every new number, for added detail lines and new
        ' tax lines alike, comes from incrementing it, so new numbers never repeat an old or
        ' current one.
        Dim WW_ORI_MEI_SEQ As Integer
        Dim WW_Bd As New gtypSirBd
        ' Line number for the next generated tax line; it starts at the tax-line threshold.
        Dim WW_TaxLineNo As Integer = gunyTAX_LAST_LINE_NO
        ' Copies of the previously stored tax lines; because list elements are structures, editing
        ' these never changes PO_Hd_old.
        Dim WW_Bd_old As New List(Of gtypSirBd)


        Try
            PO_ErrMsg = ""

            WW_ORI_MEI_SEQ = 0

            '既存データから現在の最大明細SEQと消費税の行を求める
            If PO_Hd_old.DATA_NO <> 0 Then
                For i As Integer = 0 To PO_Hd_old.Bd.Count - 1
                    If WW_ORI_MEI_SEQ < PO_Hd_old.Bd(i).MEI_SEQ Then WW_ORI_MEI_SEQ = PO_Hd_old.Bd(i).MEI_SEQ
                    ' Tax lines are recognised by LINE_NO alone.
                    If PO_Hd_old.Bd(i).LINE_NO >= gunyTAX_LAST_LINE_NO Then
                        Dim WW_bdRec As gtypSirBd = Nothing
                        WW_bdRec = PO_Hd_old.Bd(i)
                        WW_Bd_old.Add(WW_bdRec)
                    End If
                Next
            End If


            '##### 仕入1Bdリストから、現在の最大明細SEQを求める
            For i As Integer = 0 To PO_Hd.Bd.Count - 1
                If WW_ORI_MEI_SEQ < PO_Hd.Bd(i).MEI_SEQ Then WW_ORI_MEI_SEQ = PO_Hd.Bd(i).MEI_SEQ
            Next

            '##### 現在の最大明細SEQにさらに１を加算するが、最初にまず仕入1Bdリストの画面から追加された行に適用する
            For i As Integer = 0 To PO_Hd.Bd.Count - 1
                ' For example, with an old maximum of 5 and current lines numbered 3 and 7 plus
                ' two unnumbered ones, the unnumbered lines get 8 and 9 in list order. Lines
                ' marked DelChk keep 0.
                If PO_Hd.Bd(i).DelChk = False Then
                    WW_Bd = PO_Hd.Bd(i)
                    If WW_Bd.MEI_SEQ = 0 Then
                        WW_ORI_MEI_SEQ += 1
                        WW_Bd.MEI_SEQ = WW_ORI_MEI_SEQ
                    End If
                    PO_Hd.Bd(i) = WW_Bd
                End If
            Next


            ' When PI_ZeiCyoseiAri is True, the totals passed in are kept and go straight to the
            ' adjustment call. Otherwise the caller's ByRef list is replaced by a new one fed from
            ' every line of PO_Hd.Bd, including DelChk lines and any tax lines already present,
            ' and it first goes through FK22_CalcDenpyoZei_Sir with the flag False.
            If PI_ZeiCyoseiAri = False Then


                '******************************************************************************
                'AddTotalByZeirit処理
                '******************************************************************************
                PI_TotalByZeirit = New List(Of gtypTotalByZeirit_Sir)
                For i As Integer = 0 To PO_Hd.Bd.Count - 1
                    With PO_Hd.Bd(i)
                        FK22_AddToTotalByZeirit_Sir(PI_TotalByZeirit, .DENKU_CD, .KAZEI_CD, .KAZEI_RM, .ZEIRIT, .KIN, .ZEIOFF, .ZEI)
                    End With
                Next i


                '部品だけのSubを標準化し共通関数に入れた
                Call FK22_CalcDenpyoZei_Sir(PI_TaxProcFl, PI_TaxHsuFl, PI_GenKakeFl, PI_TotalByZeirit, False)
                '******************************************************************************

            End If


            ' 2-2.税額調整（按分端数処理）
            Call FK22_CalcDenpyoZei_Sir(PI_TaxProcFl, PI_TaxHsuFl, PI_GenKakeFl, PI_TotalByZeirit, True)


            ' ５－１．按分端数を仕入1Bdに反映
            ' ５－２．一括税額の反映処理
            If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse PI_TaxProcFl = genmTaxProcFl.DenUti Then

                '税率別の集計行がある場合
                If PI_TotalByZeirit.Count > 0 Then

                    ' This runs for slip-level exclusive and inclusive tax only. Each total's
                    ' remainder has two targets: Kake_HasuuZei goes to the first matching ordinary
                    ' line and Syokeihi_HasuuZei to the first matching line with DENKU_CD 114.
                    For i As Integer = 0 To PI_TotalByZeirit.Count - 1

                        For j As Integer = 0 To PO_Hd.Bd.Count - 1
                            ' Lines marked DelChk and 114 lines are left out here; matching uses
                            ' only tax code and rate.
                            If Not PO_Hd.Bd(j).DENKU_CD.Trim = "114" AndAlso
                                PO_Hd.Bd(j).DelChk = False Then
                                WW_Bd = PO_Hd.Bd(j)

                                '伝区(消費税以外) ×課税区分×税率が一致した仕入1行に按分端数を適用
                                If PI_TotalByZeirit(i).KAZEI_CD = WW_Bd.KAZEI_CD _
                                      AndAlso PI_TotalByZeirit(i).ZEIRIT = WW_Bd.ZEIRIT Then

                                    ' Under inclusive tax the line takes IKKATUZEI from the total
                                    ' instead of recomputing it from its own ZEI. For example,
                                    ' Kake_HasuuZei 1 turns ZEIOFF 500 and ZEI 45 into 499 and 46.
                                    If PI_TaxProcFl = genmTaxProcFl.DenUti Then
                                        '内税の場合
                                        WW_Bd.ZEIOFF -= PI_TotalByZeirit(i).Kake_HasuuZei
                                        WW_Bd.ZEI += PI_TotalByZeirit(i).Kake_HasuuZei
                                        WW_Bd.IKKATUZEI = PI_TotalByZeirit(i).Kake_IKKATUZEI
                                        WW_Bd.KAIK_IKKATUZEI = WW_Bd.IKKATUZEI
                                    Else
                                        '外税の場合
                                        WW_Bd.ZEI += PI_TotalByZeirit(i).Kake_HasuuZei
                                    End If
                                    '仕入1Bd行データ更新
                                    PO_Hd.Bd(j) = WW_Bd
                                    ' Only this one line takes this total's remainder; the 114
                                    ' loop below still runs for the same total.
                                    Exit For

                                End If
                            End If
                        Next

                        ' 補足：消費税行は同じ課税区分を持った対応する行が1件だけの仕様です。　消費税行は、伝区：114　固定です。
                        For j As Integer = 0 To PO_Hd.Bd.Count - 1
                            ' Same matching as above, but DelChk lines are skipped and only 114
                            ' lines qualify; under inclusive tax the total's Syokeihi_IKKATUZEI is
                            ' stored in both IKKATUZEI and MIHA_IKKATUZEI.
                            If PO_Hd.Bd(j).DENKU_CD.Trim = "114" AndAlso
                                PO_Hd.Bd(j).DelChk = False Then
                                WW_Bd = PO_Hd.Bd(j)

                                '消費税行について課税区分×税率が一致した行に按分端数を適用
                                If PI_TotalByZeirit(i).KAZEI_CD = WW_Bd.KAZEI_CD _
                                      AndAlso PI_TotalByZeirit(i).ZEIRIT = WW_Bd.ZEIRIT Then

                                    If PI_TaxProcFl = genmTaxProcFl.DenUti Then
                                        '内税の場合
                                        WW_Bd.ZEIOFF -= PI_TotalByZeirit(i).Syokeihi_HasuuZei
                                        WW_Bd.ZEI += PI_TotalByZeirit(i).Syokeihi_HasuuZei
                                        WW_Bd.IKKATUZEI = PI_TotalByZeirit(i).Syokeihi_IKKATUZEI
                                        WW_Bd.MIHA_IKKATUZEI = WW_Bd.IKKATUZEI
                                    Else
                                        '外税の場合
                                        WW_Bd.ZEI += PI_TotalByZeirit(i).Syokeihi_HasuuZei
                                    End If
                                    '仕入1Bd行データ更新
                                    PO_Hd.Bd(j) = WW_Bd
                                    Exit For

                                End If
                            End If
                        Next

                    Next

                End If

            End If


            ' ５－３．伝票外税の場合の消費税行の作成
            If PI_TaxProcFl = genmTaxProcFl.DenSoto Then

                Dim WW_ITEM114 As String = "" '消費税行の伝区（現金:'975'、それ以外:'965'）が入る

                Select Case PI_GenKakeFl
                    Case genmGenKakeFl.Cash
                        WW_ITEM114 = "975"
                    Case Else
                        WW_ITEM114 = "965"
                End Select
                '行が存在する場合、消費税行を編集
                If PI_TotalByZeirit.Count > 0 Then
                    Dim WW_ary() As gtypTotalByZeirit_Sir
                    ' Sorting by tax code, then rate, makes the tax line numbers follow that
                    ' order, whatever order the totals were built in.
                    WW_ary = (From n In PI_TotalByZeirit Order By n.KAZEI_CD, n.ZEIRIT).ToArray
                    Dim WW_IsExistOldLine As Boolean
                    For i As Integer = 0 To WW_ary.Count - 1
                        WW_IsExistOldLine = False
                        ' Zero-rate totals get no tax line, and LINE_NO advances only for entries
                        ' that pass this test and are not first. Sorted (A,0),(A,10),(B,8) skip
                        ' the first and number the others threshold+1 and threshold+2, while
                        ' (A,8),(A,10) get threshold and threshold+1.
                        If WW_ary(i).ZEIRIT <> 0 Then
                            WW_Bd = New gtypSirBd
                            WW_Bd.Initialize()

                            ' An old tax line with the same code and rate is reused whole, keeping
                            ' its MEI_SEQ and stored amounts, so the stored record is updated
                            ' rather than replaced.
                            For ii As Integer = 0 To WW_Bd_old.Count - 1
                                If WW_Bd_old(ii).KAZEI_CD = WW_ary(i).KAZEI_CD _
                                 AndAlso WW_Bd_old(ii).ZEIRIT = WW_ary(i).ZEIRIT Then
                                    WW_Bd = WW_Bd_old(ii)
                                    WW_IsExistOldLine = True
                                    Exit For
                                End If
                            Next

                            '税行用LINENO
                            If i <> 0 Then
                                WW_TaxLineNo += 1
                            End If

                            ' Reuse can only happen for a stored slip, since WW_Bd_old is filled
                            ' only when the old DATA_NO is nonzero.
                            If PO_Hd_old.DATA_NO <> 0 AndAlso WW_IsExistOldLine <> False Then
                                WW_Bd.KousinSiji = enmKouSiji.Upd
                                Call SetBd_DenSotoLine(WW_ITEM114, WW_TaxLineNo, WW_ary(i), WW_Bd)
                            Else
                                ' Without a reused line, the tax line continues the MEI_SEQ
                                ' sequence; for example, after detail lines up to 9 it becomes 10.
                                WW_ORI_MEI_SEQ += 1
                                WW_Bd.MEI_SEQ = WW_ORI_MEI_SEQ
                                WW_Bd.KousinSiji = enmKouSiji.Add
                                Call SetBd_DenSotoLine(WW_ITEM114, WW_TaxLineNo, WW_ary(i), WW_Bd)
                            End If
                            '今回作成する
                            PO_Hd.Bd.Add(WW_Bd)
                        End If

                    Next

                End If

                For i As Integer = 0 To WW_Bd_old.Count - 1
                    Dim WW_IsExistNowLine As Boolean = True
                    WW_Bd = WW_Bd_old(i)
                    For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                        If WW_Bd.MEI_SEQ = PO_Hd.Bd(ii).MEI_SEQ Then
                            WW_IsExistNowLine = False
                            Exit For
                        End If
                    Next
                    If WW_IsExistNowLine <> False Then
                        WW_Bd.KousinSiji = enmKouSiji.Del
                        PO_Hd.Bd.Add(WW_Bd)
                    End If
                Next

            Else
                ' Any other tax processing keeps no tax lines: every old tax line is appended with
                ' Del and no new one is made.
                If WW_Bd_old.Count > 0 Then
                    For i As Integer = 0 To WW_Bd_old.Count - 1
                        WW_Bd = WW_Bd_old.Item(i)
                        WW_Bd.KousinSiji = enmKouSiji.Del
                        PO_Hd.Bd.Add(WW_Bd)
                    Next
                End If
            End If

            SetBdList_DenpyoZei = 0

        Catch ex As Exception
            ' As in the other methods, this reports the exception with this method's type and name
            ' and leaves -255 as the result.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try


    End Function

    ''' <summary>
    ''' Fills only the identifying and tax fields of a tax line. MEI_SEQ, KousinSiji and the KIN,
    ''' ZEIOFF and ZEI amounts stay as the caller left them, so a reused old line keeps its stored
    ''' amounts.
    ''' </summary>
    Private Sub SetBd_DenSotoLine(ByVal PI_denkuCd As String _
                                 , ByVal PI_taxLineNo As Integer _
                                 , ByRef PI_totalZeirit As gtypTotalByZeirit_Sir _
                                 , ByRef PO_bd As gtypSirBd _
                                  )
        PO_bd.LINE_NO = PI_taxLineNo    '消費税行のLINE_NO
        PO_bd.DENKU_CD = PI_denkuCd       '消費税行の伝区（現金:'975'、それ以外:'965'）
        PO_bd.HIN_CD = gunyZEI_CD         '消費税の品名コード
        PO_bd.HIN_NM1 = "消費税"      '品名1 
        ' HIN_SYU_CD is blanked, so a reused line carries no product type code.
        PO_bd.HIN_SYU_CD = ""
        PO_bd.KAZEI_CD = PI_totalZeirit.KAZEI_CD
        PO_bd.ZEIRIT = PI_totalZeirit.ZEIRIT

        ' IKKATUZEI, KAIK_IKKATUZEI and MIHA_IKKATUZEI copy the total's IKKATUZEI, Kake_IKKATUZEI
        ' and Syokeihi_IKKATUZEI, overwriting any values on a reused line.
        PO_bd.IKKATUZEI = PI_totalZeirit.IKKATUZEI
        '### 2024/08/02 一括税額積上ロジ修正 S----------------
        PO_bd.KAIK_IKKATUZEI = PI_totalZeirit.Kake_IKKATUZEI
        PO_bd.MIHA_IKKATUZEI = PI_totalZeirit.Syokeihi_IKKATUZEI
        '### 2024/08/02 一括税額積上ロジ修正 E----------------
        PO_bd.INPMAN = gstrInpMan

    End Sub


#End Region

End Class
