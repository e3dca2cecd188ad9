' Builds and adjusts an order slip (受注伝票) from estimate (見積) data for this form.
' MakeJyuData_From_MitData copies the estimate header into a new order, turns each eligible
' estimate detail into an order detail, works out its cost unit price, cost amount and line tax,
' adds every row's tax into MDL_Main.g_TotalByZeirit, and then computes the slip tax from those
' totals. PullOutTaxInfoFromBdList works on m_JyuNew: it moves rows in the tax-line area into
' m_TaxLineOldData and refreshes cost inputs and tax totals for the remaining rows.
' ReplaceHdFields_ForTokskChanging rewrites m_JyuNew's header from the customer record in g_Toksk
' and reloads the staff record. If the cash/credit flag changes, it also calls
' ReplaceDenku_ForGenkakeFlChanging. The methods share m_Target, m_KjnDate, m_DenkuJyuAll and
' m_KazeiUri, and they add into g_TotalByZeirit without clearing it, so the totals hold whatever
' was in them before the call.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread        'FpSpreadを使用する場合必要
Imports FarPoint.Win.Spread.CellType   'CellTypeを使用する場合必要
Imports GrapeCity.Win.Editors      '(PM)入力チェック機能を使用する場合必要
Imports GrapeCity.Win.Editors.Fields
Imports VBReport
Imports VBFunc
Imports MiteRio.Lib
Imports MiteRio.Win

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '受注対象

    '作成した受注伝票データ

    '退避した税計算用の受注明細データ

    '入力担当者

    '日付情報

    '受注用の伝区マスタ一覧

    '課税売上マスタ一覧


    '***************************************************************************
    '機能      : 見積明細データを基に受注明細データを作成する
    '
    '引数      : PI_MitData     :(INP)見積明細データ
    '          : PO_JyuData     :(OUT)受注明細データ
    '          : PO_ErrMsg      :(OUT)エラーメッセージ
    '
    '戻り値    : 判定結果(0=Success, それ以外=Error)
    '
    '機能説明  : 
    '
    '備考      : 
    '***************************************************************************
    Private Function MakeJyuData_From_MitData( _
        ByRef PI_MitData As CLS_D01_Mit.gtypMitHd, _
        ByRef PO_JyuData As CLS_D06_Jyu.gtypJyuHd, _
        ByRef PO_ErrMsg As String _
        ) As Integer
        ' Index into m_KazeiUri for the current row's tax code. It is set only for non-"490" rows,
        ' and the basic line later reuses it for its tax name. A basic line is built only for
        ' "410"/"420" rows, so it is always set when that happens.
        Dim cd_num As Integer
        ' Starts at -255, and only the last step of the Try sets it to 0. Every GoTo EndProc and
        ' every caught exception therefore returns -255, with PO_ErrMsg explaining why.
        Dim rtn As Integer = -255
        ' One working detail record is reused for every estimate row. Initialize at the top of
        ' each accepted row clears the previous row's values before it is filled again.
        Dim Denku As CLS_D06_Jyu.gtypJyuBd = Nothing
        ' Running number given only to rows not yet ordered. Example: rows that are ordered,
        ' unordered, unordered get LINE_NO 0, 1, 2.
        Dim lineNo As Integer = 0

        Try

            ' Cleared first so a successful call hands back an empty message.
            PO_ErrMsg = ""

            '受注伝票データに初期値をセットする
            PO_JyuData.Initialize()

            '【受注ヘッダー項目】

            PO_JyuData.KAISYA_CD = PI_MitData.KAISYA_CD
            PO_JyuData.MDATA_NO = PI_MitData.MDATA_NO
            PO_JyuData.MIT_NO = PI_MitData.MIT_NO
            ' The order's slip date comes from m_KjnDate's default slip date, not from the
            ' estimate.
            PO_JyuData.DEN_YMD = m_KjnDate.DefaultDenYmd

            PO_JyuData.START_YMD = PI_MitData.START_YMD
            PO_JyuData.HAIT_YMD = PI_MitData.HAIT_YMD
            PO_JyuData.HAIT_TIME = PI_MitData.HAIT_TIME

            PO_JyuData.TOKSK_CD = PI_MitData.TOKSK_CD
            PO_JyuData.TOKSK_NM1 = PI_MitData.TOKSK_NM1
            PO_JyuData.TOKSK_NM2 = PI_MitData.TOKSK_NM2

            PO_JyuData.GENBA_CD = PI_MitData.GENBA_CD
            PO_JyuData.GENBA_NM1 = PI_MitData.GENBA_NM1
            PO_JyuData.GENBA_NM2 = PI_MitData.GENBA_NM2

            PO_JyuData.POST_NO = PI_MitData.POST_NO
            PO_JyuData.ADR1 = PI_MitData.ADR1
            PO_JyuData.ADR2 = PI_MitData.ADR2
            PO_JyuData.TELNO = PI_MitData.TELNO

            PO_JyuData.GOTANTOU = PI_MitData.GOTANTOU

            PO_JyuData.TOKSK_TNO = PI_MitData.TOKSK_TNO

            ' The cash/credit flag and the tax processing flag come from m_Target, not from the
            ' estimate. The slip-type mapping below branches on this cash/credit flag.
            PO_JyuData.GENKAKE_FL = m_Target.GENKAKE_FL
            PO_JyuData.TAX_PROC_FL = m_Target.TAX_PROC_FL

            '入力担当者コード
            PO_JyuData.TAN_CD = PI_MitData.TAN_CD
            PO_JyuData.BUKA_CD = PI_MitData.BUKA_CD
            PO_JyuData.JIGYOU_CD = PI_MitData.JIGYOU_CD

            '運送担当者コードは、初期値として空とする。
            PO_JyuData.UNSO_TAN_CD = ""

            '件名
            PO_JyuData.KENMEI = PI_MitData.KENMEI

            '摘要
            PO_JyuData.TEKI_CD = PI_MitData.TEKI_CD
            PO_JyuData.TEKI_NM = PI_MitData.TEKI_NM

            '備考
            PO_JyuData.MEMO = PI_MitData.MEMO

            '見積時CNTER
            PO_JyuData.CNTER_Mit = PI_MitData.CNTER

            '単価・金額端数処理区分,消費税計算方法区分(見積時)
            PO_JyuData.M32_KNG_HSU_FL = PI_MitData.M32_KNG_HSU_FL
            PO_JyuData.M32_TAX_HSU_FL = PI_MitData.M32_TAX_HSU_FL
            PO_JyuData.M32_CNTER = PI_MitData.M32_CNTER          '見積時データNo

            '他転送回数
            PO_JyuData.OtherRelayCnt_as_MDATA_NO = PI_MitData.RelayJyuCnt

            '取引先略名
            PO_JyuData.TOKSK_RM = PI_MitData.TOKSK_RM

            '担当略名
            PO_JyuData.TAN_RM = PI_MitData.TAN_RM

            '事業名
            PO_JyuData.JIGYOU_RM = PI_MitData.JIGYOU_RM


            '【受注明細項目】

            With PI_MitData

                '税計算用の行Noより前の明細を処理する
                For i As Integer = 0 To .Bd.Count - 1

                    ' A row is converted only if all of these hold: its line number is below
                    ' gunyTAX_LAST_LINE_NO, its loss flag is not Sittyu, and its slip type is not
                    ' CA1 to CA4. Rejected rows take no line number and are not added to Bd or to
                    ' the tax totals.
                    If .Bd(i).LINE_NO < FK01.gunyTAX_LAST_LINE_NO _
                        AndAlso .Bd(i).LOSS_FL <> FKDef.genmMitLossFl.Sittyu _
                        AndAlso .Bd(i).DENKU_CD <> "CA1" _
                        AndAlso .Bd(i).DENKU_CD <> "CA2" _
                        AndAlso .Bd(i).DENKU_CD <> "CA3" _
                        AndAlso .Bd(i).DENKU_CD <> "CA4" Then

                        ' Clears the reused record so no field carries over from the previous
                        ' estimate row.
                        Denku.Initialize()

                        ' Rows already ordered are still carried over. They are marked DelChk =
                        ' True with LINE_NO 0 and do not advance the running number.
                        If .Bd(i).JYU_SUMI_FL = FKDef.genmJyuSumiFl.JyutyuZumi Then
                            '受注済み

                            Denku.DelChk = True
                            Denku.LINE_NO = 0

                        Else
                            '未受注

                            Denku.DelChk = False

                            ' Increment before assigning, so the first unordered row gets 1.
                            lineNo += 1
                            Denku.LINE_NO = lineNo

                        End If


                        '----------------------------------------------------------------------------------
                        '見積の伝区コードを受注の伝区コードに置き換える。
                        '----------------------------------------------------------------------------------
                        Select Case .Bd(i).DENKU_CD

                            ' Estimate sales map to the order's sales type by the cash/credit
                            ' flag. Cash gives "420", and any other flag value gives "410".
                            ' Returns ("C12") and discounts ("C13") follow the same pattern.
                            Case "C10" ' --- "売上" -+-> 410/売掛 or 420/現金

                                Select Case PO_JyuData.GENKAKE_FL

                                    Case FKDef.genmGenKakeFl.Cash
                                        Denku.DENKU_CD = "420"

                                    Case Else
                                        Denku.DENKU_CD = "410"

                                End Select


                            Case "C12" ' --- "返品" -+-> 412/売掛 or 422/現金

                                Select Case PO_JyuData.GENKAKE_FL

                                    Case FKDef.genmGenKakeFl.Cash
                                        Denku.DENKU_CD = "422"

                                    Case Else
                                        Denku.DENKU_CD = "412"

                                End Select


                            Case "C13" ' --- "値引" -+-> 413/売掛 or 423/現金

                                Select Case PO_JyuData.GENKAKE_FL

                                    Case FKDef.genmGenKakeFl.Cash
                                        Denku.DENKU_CD = "423"

                                    Case Else
                                        Denku.DENKU_CD = "413"

                                End Select


                            ' Billing rows map to "490" whatever the cash/credit flag is.
                            Case "C90" ' --- "請求"    (490)

                                Denku.DENKU_CD = "490"


                            ' Any other slip type stops the whole conversion. Rows already added
                            ' stay in PO_JyuData.Bd, and tax already added stays in
                            ' g_TotalByZeirit. The caller gets -255 and a message naming the
                            ' estimate, the row and the code.
                            Case Else
                                PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                            & "受注対象の見積明細に予期しない伝区が入力されています。" & vbCrLf _
                                            & "（見積No＝" & PI_MitData.MIT_NO & vbCrLf _
                                            & "  見積データNo＝" & PI_MitData.MDATA_NO & vbCrLf _
                                            & "　見積明細SEQ＝" & PI_MitData.Bd(i).MMEI_SEQ & vbCrLf _
                                            & "　見積行No＝" & PI_MitData.Bd(i).LINE_NO & vbCrLf _
                                            & "　伝区コード＝" & PI_MitData.Bd(i).DENKU_CD & vbCrLf _
                                            & "　伝区略称＝" & PI_MitData.Bd(i).DENKU_RM & "）"
                                GoTo EndProc

                        End Select


                        ' Looks up the mapped code in the order slip-type list. -1 means the
                        ' master has no such record, and the conversion stops with an error.
                        Dim idx As Integer = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, Denku.DENKU_CD)
                        If idx = -1 Then
                            PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                        & "伝区マスタに伝区コード＝" & Denku.DENKU_CD & "のレコードがありません。"
                            GoTo EndProc
                        End If

                        '伝区略称
                        Denku.DENKU_RM = m_DenkuJyuAll(idx).DENKU_RM


                        ' "490" rows copy only product name, spec, note and check mark. Quantity,
                        ' prices, tax code and tax are not set for them. They still go through the
                        ' tax accumulation below with their initialized values.
                        If Denku.DENKU_CD = "490" Then

                            '"請求"なら、品名・規格・備考・チェックのみ移し込む
                            Denku.HIN_NM1 = .Bd(i).HIN_NM1
                            Denku.KIKAKU = .Bd(i).KIKAKU
                            Denku.BIKOU = .Bd(i).BIKOU
                            Denku.CHECK_MK = .Bd(i).CHECK_MK

                        Else
                            '"請求"以外なら、見積明細項目を受注明細にコピーする。

                            '【受注明細項目】

                            Denku.MDATA_NO = PI_MitData.MDATA_NO
                            Denku.MIT_NO = PI_MitData.MIT_NO
                            Denku.MMEI_SEQ_for_JyuSumiFlUpd = .Bd(i).MMEI_SEQ

                            '倉庫コード、倉庫略称
                            '商品在庫要否区分により移し変える
                            If .Bd(i).Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed Then

                                Denku.SOUKO_CD = ""
                                Denku.SOUKO_RM = ""

                            Else
                                Denku.SOUKO_CD = .Bd(i).SOUKO_CD
                                Denku.SOUKO_RM = .Bd(i).SOUKO_RM
                            End If

                            '品番
                            Denku.HIN_CD = .Bd(i).HIN_CD

                            '品名
                            Denku.HIN_NM1 = .Bd(i).HIN_NM1

                            '規格
                            Denku.KIKAKU = .Bd(i).KIKAKU

                            '数量
                            Denku.SUR = .Bd(i).SUR

                            '単位
                            Denku.TANI_NM = .Bd(i).TANI_NM

                            '品種コード
                            Denku.HIN_SYU_CD = .Bd(i).HIN_SYU_CD

                            '品種名
                            Denku.HIN_SYU_RM = .Bd(i).HIN_SYU_RM

                            '商品種別区分
                            Denku.HIN_SYU_BNR = .Bd(i).HIN_SYU_BNR

                            '廃止区分
                            Denku.HAIT_KBN = .Bd(i).HAIT_KBN

                            '返却日/返却予定日
                            Denku.HENK_YMD = .Bd(i).HENK_YMD

                            '月数
                            '日数
                            '保証日数
                            Denku.TUKISU = .Bd(i).TUKISU
                            Denku.NISSU = .Bd(i).NISSU
                            Denku.HOSYO_NISSU = .Bd(i).HOSYO_NISSU

                            '仕入先コード
                            '仕入先略称
                            '取扱区分が"他社"の時、移し変える
                            If .Bd(i).Hin_JISYA_TASYA_FL = FKDef.genmJisyaTasyaFl.Tasya Then

                                Denku.SIRSK_CD = .Bd(i).SIRSK_CD
                                Denku.SIRSK_RM = .Bd(i).SIRSK_RM

                            Else
                                Denku.SIRSK_CD = ""
                                Denku.SIRSK_RM = ""
                            End If

                            'セット親子区分
                            Denku.SET_OYAKO_FL = .Bd(i).SET_OYAKO_FL

                            '備考
                            Denku.BIKOU = .Bd(i).BIKOU

                            'チェック
                            Denku.CHECK_MK = .Bd(i).CHECK_MK

                            '商品マスタの属性をコピーする
                            Denku.Hin_JIGYOU_CD = .Bd(i).Hin_JIGYOU_CD       '事業コード
                            Denku.Hin_KAZEI_URICD = .Bd(i).Hin_KAZEI_URICD       '課税売上コード
                            Denku.Hin_KAZEI_SIRCD = .Bd(i).Hin_KAZEI_SIRCD       '課税仕入コード
                            Denku.Hin_JISYA_TASYA_FL = .Bd(i).Hin_JISYA_TASYA_FL      '自社他社区分
                            Denku.Hin_HOSYO_NISSU = .Bd(i).Hin_HOSYO_NISSU      '保証日数
                            Denku.Hin_IDLE_VALID_FL = .Bd(i).Hin_IDLE_VALID_FL
                            Denku.Hin_HGEN_TNK_NUKI = .Bd(i).Hin_HGEN_TNK_NUKI     '標準原価単価(抜)
                            Denku.Hin_HGEN_TNK_NUKI_RENT = .Bd(i).Hin_HGEN_TNK_NUKI_RENT         '標準原価単価（抜)レンタル一括
                            Denku.Hin_HGEN_TNK_NUKI_HI = .Bd(i).Hin_HGEN_TNK_NUKI_HI      '標準原価単価（抜)レンタル日割
                            Denku.Hin_HGEN_TNK_NUKI_TUKI = .Bd(i).Hin_HGEN_TNK_NUKI_TUKI    '標準原価単価（抜)レンタル月極
                            Denku.Hin_HURI_TNK_NUKI_KIHON = .Bd(i).Hin_HURI_TNK_NUKI_KIHON
                            Denku.Hin_HGEN_TNK_NUKI_KIHON = .Bd(i).Hin_HGEN_TNK_NUKI_KIHON   '標準原価単価(抜)基本
                            Denku.Hin_MESSON_TNK_NUKI = .Bd(i).Hin_MESSON_TNK_NUKI
                            Denku.Hin_MESSON_GEN_TNK_NUKI = .Bd(i).Hin_MESSON_GEN_TNK_NUKI
                            Denku.Hin_TANI_JUR = .Bd(i).Hin_TANI_JUR        '単位重量
                            Denku.Hin_ZAIKO_YOUHI = .Bd(i).Hin_ZAIKO_YOUHI     '商品在庫要否区分
                            Denku.Hin_GENKA_HOU = .Bd(i).Hin_GENKA_HOU      '原価方法区分
                            Denku.Hin_HIN_NM = .Bd(i).Hin_HIN_NM      '品名
                            Denku.Hin_TANPIN_FL = .Bd(i).Hin_TANPIN_FL


                            '消費税コード
                            Denku.KAZEI_CD = .Bd(i).KAZEI_CD

                            ' The index returned for the tax code is used directly to read the tax
                            ' name from m_KazeiUri.
                            cd_num = FK07.FK07_GetKazeiIdx(m_KazeiUri, Denku.KAZEI_CD)
                            Denku.KAZEI_RM = m_KazeiUri(cd_num).KAZEI_RM

                            ' The tax rate is looked up as of the default slip date in m_KjnDate,
                            ' matching the order's DEN_YMD rather than the estimate's date.
                            Denku.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_Kazei, Denku.KAZEI_CD, m_KjnDate.DefaultDenYmd)

                            '標準原単価
                            Denku.GenTnk_Standard = Denku.Hin_HGEN_TNK_NUKI

                            '----------------------------------------------------------------------
                            '"最新仕入単価"を取得する。
                            '----------------------------------------------------------------------
                            If Denku.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                                If FK08.FK08_GetLastSirTnk(Denku.HIN_CD, m_KjnDate.GenkaKjnYmd, Denku.GenTnk_LastSir, PO_ErrMsg) _
                                    <> 0 Then
                                    GoTo EndProc
                                End If

                            Else
                                Denku.GenTnk_LastSir = 0
                            End If


                            '----------------------------------------------------------------------
                            '原単価をセットする。
                            '----------------------------------------------------------------------
                            Select Case Denku.DENKU_CD
                                Case "410" _
                                    , "420"

                                    Select Case Denku.HIN_SYU_BNR
                                        Case Is < genmHinSyuBnr.Rent_Ikkatu

                                            Select Case Denku.Hin_GENKA_HOU
                                                Case FKDef.genmGenkaHou.LastSir

                                                    ' For LastSir the estimate's cost wins when
                                                    ' gunyJYU_USE_MITGENKA is Ari. Otherwise the last
                                                    ' purchase price is used, falling back to standard
                                                    ' when it is 0. Example: last purchase 0 and
                                                    ' standard 1200 give 1200.
                                                    If gunyJYU_USE_MITGENKA = FKDef.genmKyokaKbn.Ari Then
                                                        '見積の原単価を使用するならば、見積明細の原単価を転記
                                                        Denku.GENTANKA = .Bd(i).GENTANKA
                                                    Else
                                                        Denku.GENTANKA = Denku.GenTnk_LastSir
                                                        If Denku.GENTANKA = 0 Then
                                                            Denku.GENTANKA = Denku.GenTnk_Standard
                                                        End If
                                                    End If

                                                ' The moving-average method uses GenTnk_SoukoAvg
                                                ' from the row and falls back to standard when that
                                                ' is 0. Unlike the other branches, it does not
                                                ' consult gunyJYU_USE_MITGENKA.
                                                Case FKDef.genmGenkaHou.SoukoMovingAvg

                                                    Denku.GENTANKA = Denku.GenTnk_SoukoAvg
                                                    If Denku.GENTANKA = 0 Then
                                                        Denku.GENTANKA = Denku.GenTnk_Standard
                                                    End If

                                                Case Else
                                                    If gunyJYU_USE_MITGENKA = FKDef.genmKyokaKbn.Ari Then
                                                        '見積の原単価を使用するならば、見積明細の原単価を転記
                                                        Denku.GENTANKA = .Bd(i).GENTANKA
                                                    Else
                                                        Denku.GENTANKA = Denku.GenTnk_Standard
                                                    End If

                                            End Select
                                        Case Else

                                            If gunyJYU_USE_MITGENKA = FKDef.genmKyokaKbn.Ari Then
                                                '見積の原単価を使用するならば、見積明細の原単価を転記
                                                Denku.GENTANKA = .Bd(i).GENTANKA
                                            Else
                                                ' Picks the bulk, daily or monthly standard rental
                                                ' cost by kind. A kind matching none of the listed
                                                ' values leaves GENTANKA as Initialize set it.
                                                Select Case Denku.HIN_SYU_BNR
                                                    Case FKDef.genmHinSyuBnr.Rent_Ikkatu

                                                        Denku.GENTANKA = Denku.Hin_HGEN_TNK_NUKI_RENT

                                                    Case FKDef.genmHinSyuBnr.Rent_HigimeIkkatu, FKDef.genmHinSyuBnr.Rent_Higime

                                                        Denku.GENTANKA = Denku.Hin_HGEN_TNK_NUKI_HI

                                                    Case FKDef.genmHinSyuBnr.Rent_TukigimeOnly, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew

                                                        Denku.GENTANKA = Denku.Hin_HGEN_TNK_NUKI_TUKI

                                                End Select
                                            End If

                                    End Select
                                Case Else

                                    Denku.GENTANKA = 0

                            End Select

                            '----------------------------------------------------------------------
                            '原価金額を計算する。
                            '----------------------------------------------------------------------
                            Dim lngNobeNissu As Decimal
                            lngNobeNissu = 0
                            Com06_CalcNobeNissu(PO_JyuData.START_YMD, Denku.HENK_YMD, lngNobeNissu)
                            ' FK22_AutoCalc_Genka writes the cost amount into Denku.GENKA. It uses
                            ' quantity, unit cost, months, days, total days and guarantee days
                            ' according to the slip type and product kind.
                            FK22_AutoCalc_Genka(Denku.DENKU_CD _
                                                , Denku.HIN_SYU_BNR _
                                                , Denku.SUR _
                                                , Denku.GENTANKA _
                                                , Denku.TUKISU _
                                                , Denku.NISSU _
                                                , lngNobeNissu _
                                                , Denku.HOSYO_NISSU _
                                                , Denku.GENKA _
                                                , "エラー表示する")

                            '単価
                            Denku.TANKA = .Bd(i).TANKA

                            '金額
                            Denku.KIN = .Bd(i).KIN


                            '一括税の初期化
                            Denku.IKKATUZEI = 0

                            '----------------------------------------------------------------------
                            '行の消費税を計算する。
                            '----------------------------------------------------------------------
                            Call FK22_AutoCalc_LineZei(Denku.KIN _
                                                        , m_Target.TAX_PROC_FL _
                                                        , CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl) _
                                                        , Denku.ZEIRIT _
                                                        , Denku.ZEIOFF _
                                                        , Denku.ZEI _
                                                        , "エラー表示する")

                        End If

                        ' Declared with an initializer, so it is False again on every row. It is
                        ' True only for the "410"/"420" sales codes.
                        Dim blnUriOrJyu As Boolean = False
                        Select Case Denku.DENKU_CD
                            Case "410" _
                                , "420"
                                blnUriOrJyu = True
                        End Select

                        '品種区分が101以降なら、基本行を作成する。
                        If blnUriOrJyu _
                            AndAlso Denku.HIN_SYU_BNR >= 101 Then

                            Denku.KihonLine.KAZEI_CD = .Bd(i).KAZEI_CD

                            Denku.KihonLine.KAZEI_RM = m_KazeiUri(cd_num).KAZEI_RM
                            Denku.KihonLine.ZEIRIT = Denku.ZEIRIT

                            '単価
                            Denku.KihonLine.TANKA = .Bd(i).KihonLine.TANKA

                            '金額
                            Denku.KihonLine.KIN = .Bd(i).KihonLine.KIN

                            '一括税の初期化
                            Denku.KihonLine.IKKATUZEI = 0

                            ' When gunyJYU_USE_MITGENKA is Ari, the basic line copies the
                            ' estimate's basic cost and amount. Otherwise it uses the standard
                            ' basic cost, and the amount is SUR times that cost rounded to 0
                            ' decimals by COM07_RoundDecimal in UpDown mode. Example: SUR 3 at 250
                            ' gives 750.
                            If gunyJYU_USE_MITGENKA = FKDef.genmKyokaKbn.Ari Then

                                Denku.KihonLine.GENTANKA = .Bd(i).KihonLine.GENTANKA

                                Denku.KihonLine.GENKA = .Bd(i).KihonLine.GENKA

                            Else

                                Denku.KihonLine.GENTANKA = .Bd(i).Hin_HGEN_TNK_NUKI_KIHON   '標準原価単価(抜)基本

                                Denku.KihonLine.GENKA = CDec(COM07_RoundDecimal(Denku.SUR * Denku.KihonLine.GENTANKA, 0, Com07_RoundKbn.UpDown, False))

                            End If

                            ' Basic-line tax uses the same tax flags as the main row, applied to
                            ' the basic line's own amount.
                            Call FK22_AutoCalc_LineZei(Denku.KihonLine.KIN _
                                                        , m_Target.TAX_PROC_FL _
                                                        , CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl) _
                                                        , Denku.KihonLine.ZEIRIT _
                                                        , Denku.KihonLine.ZEIOFF _
                                                        , Denku.KihonLine.ZEI _
                                                        , "エラー表示する")

                            Denku.KihonLine.CNTER = -1

                        End If


                        '個々の税額を税率毎に集計する
                        With Denku
                            ' Adds the row's amount, tax-off amount and tax into the per-rate
                            ' totals under its tax code. The basic line is added as a second entry
                            ' only when ExistLine is true.
                            FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit _
                                                    , .KAZEI_CD _
                                                    , .KAZEI_RM _
                                                    , .ZEIRIT _
                                                    , .KIN _
                                                    , .ZEIOFF _
                                                    , .ZEI)

                            With Denku.KihonLine
                                If .ExistLine Then
                                    FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit _
                                                        , .KAZEI_CD _
                                                        , .KAZEI_RM _
                                                        , .ZEIRIT _
                                                        , .KIN _
                                                        , .ZEIOFF _
                                                        , .ZEI)
                                End If
                            End With
                        End With

                        '受注明細データとして保持する
                        PO_JyuData.Bd.Add(Denku)

                    End If

                Next

            End With

            '伝票の消費税の計算
            Call FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl), g_TotalByZeirit, False)

            ' Reached only when every row converted, so 0 means success.
            rtn = 0


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method doing the catching, so the message names
            ' this method, not the one that threw.
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        End Try

' Jump target for early exits. rtn still holds -255 there.
EndProc:

        Return rtn

    End Function

    '***************************************************************************
    '機能      : 税計算用の行を退避し、残りの行の原単価と税額を再計算する
    '
    '引数      : PO_ErrMsg      :(OUT)エラーメッセージ
    '
    '戻り値    : 判定結果(0=Success, それ以外=Error)
    '
    '機能説明  : 
    '
    '備考      : 
    '***************************************************************************
    Private Function PullOutTaxInfoFromBdList( _
        ByRef PO_ErrMsg As String _
        ) As Integer
        ' Stays -255 unless the loop and the removal step both finish.
        Dim rtn As Integer = -255
        Dim Denku As CLS_D06_Jyu.gtypJyuBd = Nothing
        ' Collects the JMEI_SEQ of rows to pull out. Removal waits until after the loop so the
        ' index-based For over Bd stays valid.
        Dim delList As New List(Of Integer)

        Try

            PO_ErrMsg = ""

            With m_JyuNew
                For i As Integer = 0 To .Bd.Count - 1
                    ' Works on the row in a local variable and writes it back into Bd at the end
                    ' of each iteration.
                    Denku = .Bd(i)

                    ' Rows at or beyond gunyTAX_LAST_LINE_NO are only queued for removal. They are
                    ' not re-costed and do not add to the tax totals.
                    If Denku.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                        delList.Add(Denku.JMEI_SEQ)
                    Else

                        '標準原単価
                        Denku.GenTnk_Standard = Denku.Hin_HGEN_TNK_NUKI

                        '"最新仕入単価"を取得する。
                        If Denku.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                            ' Refreshes the last purchase price as of the cost reference date. A
                            ' failure stops the method with FK08's message.
                            If FK08.FK08_GetLastSirTnk(Denku.HIN_CD, m_KjnDate.GenkaKjnYmd, Denku.GenTnk_LastSir, PO_ErrMsg) <> 0 Then
                                GoTo EndProc
                            End If
                        Else
                            Denku.GenTnk_LastSir = 0
                        End If

                        '"移動平均単価"を取得する。
                        If Denku.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg AndAlso
                            gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then

                            If FK11_CalcSoukoAvgTnk(0 _
                                                    , Denku.SOUKO_CD _
                                                    , Denku.HIN_CD _
                                                    , m_KjnDate.GenkaKjnYmd _
                                                    , Denku.GenTnk_SoukoAvg _
                                                    , PO_ErrMsg) = -255 Then
                                GoTo EndProc
                            End If

                        Else
                            Denku.GenTnk_SoukoAvg = 0
                        End If


                        '伝票単位の消費税計算の場合、行の消費税を再計算する。
                        If m_JyuNew.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                            m_JyuNew.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            Call FK22_AutoCalc_LineZei(Denku.KIN _
                                                       , m_Target.TAX_PROC_FL _
                                                       , CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl) _
                                                       , Denku.ZEIRIT _
                                                       , Denku.ZEIOFF _
                                                       , Denku.ZEI _
                                                       , "エラー表示する")
                        End If

                        '個々の税額を税率毎に集計する
                        With Denku
                            ' Adds the kept row, and its basic line when ExistLine is set, into
                            ' g_TotalByZeirit.
                            FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit _
                                                    , .KAZEI_CD _
                                                    , .KAZEI_RM _
                                                    , .ZEIRIT _
                                                    , .KIN _
                                                    , .ZEIOFF _
                                                    , .ZEI)

                            With .KihonLine
                                If .ExistLine Then
                                    FK22_AddToTotalByZeirit(MDL_Main.g_TotalByZeirit _
                                                        , .KAZEI_CD _
                                                        , .KAZEI_RM _
                                                        , .ZEIRIT _
                                                        , .KIN _
                                                        , .ZEIOFF _
                                                        , .ZEI)
                                End If
                            End With
                        End With

                    End If
                    ' Every row is written back, including rows queued for removal, so later
                    ' lookups see the updated values.
                    .Bd(i) = Denku
                Next

                '明細からの退避処理
                If delList.Count > 0 Then
                    For k As Integer = 0 To delList.Count - 1
                        For i As Integer = .Bd.Count - 1 To 0 Step -1
                            Dim OldDenku As New CLS_D06_Jyu.gtypJyuBd
                            OldDenku = .Bd(i)
                            If OldDenku.JMEI_SEQ = delList(k) Then
                                m_TaxLineOldData.Add(OldDenku)
                                .Bd.RemoveAt(i)
                                Exit For
                            End If
                        Next
                    Next
                End If


                '伝票の消費税の計算
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                    Call FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl), g_TotalByZeirit, False)
                End If

            End With

            ' Success only after the pull-out finished for every queued SEQ.
            rtn = 0


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        End Try

EndProc:

        Return rtn

    End Function


    '***************************************************************************
    '機能      : 取引先変更時の受注伝票ヘッダー項目の置き換えを行う
    '
    '引数      : PO_ErrMsg      :(OUT)エラーメッセージ
    '
    '戻り値    : 判定結果(0=Success, それ以外=Error)
    '
    '機能説明  : 選択された取引先レコードの値で受注伝票ヘッダー項目を置き換える
    '
    '備考      : 
    '***************************************************************************
    Private Function ReplaceHdFields_ForTokskChanging( _
        ByRef PO_ErrMsg As String _
        ) As Integer
        ' Stays -255 on every early exit, including a failed staff lookup or a failed slip-type
        ' replacement.
        Dim rtn As Integer = -255

        Try

            With m_JyuNew

                '取引先コード
                .TOKSK_CD = g_Toksk.CD.Trim

                '取引先名称
                .TOKSK_NM1 = g_Toksk.NM1.Trim
                .TOKSK_NM2 = g_Toksk.NM2.Trim

                '取引先略称
                .TOKSK_RM = g_Toksk.RM.Trim

                'CNTER
                .M32_CNTER = g_Toksk.CNTER

                '取引先担当者
                .M32_TAN_CD = g_Toksk.EIG_TNT_CD.Trim

                '単価・金額端数処理区分	
                .M32_KNG_HSU_FL = CType(g_Toksk.KNG_HSU_FL, genmKngHsuFl)

                '消費税計算方法区分	
                .M32_TAX_HSU_FL = CType(g_Toksk.TAX_HSU_FL, genmTaxHsuFl)

                '入力担当者
                If gunyINP_TAN_KBN <> FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = Trim$(g_Toksk.EIG_TNT_CD)
                End If

                ' Reloads the staff record for TAN_CD. A negative result stops the method. Header
                ' fields already overwritten above stay changed.
                If FK02_Search_Tanto(.TAN_CD _
                                    , False _
                                    , FK02Siyokbn.SiyoAll _
                                    , "" _
                                    , "") < 0 Then
                    GoTo EndProc
                End If
                ' The search result is taken from gusrFK02_Tanto and kept in m_Tanto, and the
                ' staff name, department and business fields below are filled from it.
                m_Tanto = gusrFK02_Tanto

                .TAN_RM = m_Tanto.TAN_RM
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                .JIGYOU_RM = m_Tanto.JIGYOU_RM

                '現場コード
                .GENBA_CD = ""

                '住所(郵便番号、住所、TEL)
                .POST_NO = g_Toksk.POST_NO.Trim
                .ADR1 = g_Toksk.ADR1.Trim
                .ADR2 = g_Toksk.ADR2.Trim
                .TELNO = g_Toksk.TELNO.Trim

                '御担当コード       
                .GOTANTOU_CD = ""

                '御担当
                .GOTANTOU = g_Toksk.GOTANTOU.Trim

                '御担当－電話番号
                .GOTANTOU_TEL = ""

                '取引先TNO
                .TOKSK_TNO = ""

                '現掛区分が変わる場合は、伝区を置き換える
                If .GENKAKE_FL <> g_Toksk.GENKAKE_FL Then
                    .GENKAKE_FL = CType(g_Toksk.GENKAKE_FL, genmGenKakeFl)
                    m_Target.GENKAKE_FL = m_JyuNew.GENKAKE_FL
                    If ReplaceDenku_ForGenkakeFlChanging(PO_ErrMsg) <> 0 Then
                        GoTo EndProc
                    End If
                End If

                ' Set inside the With, after every header field and any slip-type replacement have
                ' succeeded.
                rtn = 0
            End With

        Catch ex As Exception
            ' The message records this method's own type and name, taken from frame 0 of a new
            ' stack trace.
            Dim st As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        End Try

EndProc:

        Return rtn

    End Function



End Class
