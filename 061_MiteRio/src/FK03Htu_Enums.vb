Partial Module FK03Htu

    ''' <summary>
    ''' 発注選択フォーム表示列
    ''' </summary>
    Public Enum colIdx_FK03Htu As Integer

        ''' <summary>ログデータFL列</summary>
        LOG_FL
        ''' <summary>発注番号列</summary>
        D21_HTU_NO
        ''' <summary>伝票日付列</summary>
        D21_DEN_YMD
        ''' <summary>納期日列</summary>
        D21_NOUKI_YMD
        ''' <summary>発注状態区分列</summary>
        D21_HTU_STATE
        ''' <summary>発注先CD列</summary>
        D21_SIRSK_CD
        ''' <summary>発注先名1列</summary>
        D21_SIRSK_NM1
        ''' <summary>取引先略称列</summary>
        TOKSK_RM
        ''' <summary>現場名1列</summary>
        GENBA_NM1
        ''' <summary>担当者略称列</summary>
        TAN_RM
        ''' <summary>摘要列</summary>
        D21_TEKI_NM
        ''' <summary>行数列</summary>
        D21_LINE_CNT
        ''' <summary>合計額列</summary>
        D21_TOTAL_KIN
        ''' <summary>入力者略称列</summary>
        INPMAN_RM
        ''' <summary>最終更新年月日列</summary>
        D21_CHG_YMD

        ''' <summary>
        ''' Members above ColCnt are the displayed columns, so ColCnt equals their count (15).
        ''' MakeSqlRead_FK03Htu skips this name when building the SQL column list.
        ''' </summary>
        ColCnt

        'ここから以降は見せない（表示には必要な情報だが）

        ''' <summary>伝票データSEQ列</summary>
        D21_HDATA_NO
        ''' <summary>発注先名2列</summary>
        D21_SIRSK_NM2
        ''' <summary>現金掛区分列</summary>
        D21_GENKAKE_FL
        ''' <summary>消費税処理区分列</summary>
        D21_TAX_PROC_FL

        'ヘッダレコードのキーセット
        D21_MNT_YMD

        ''' <summary>
        ''' This is the end marker and is skipped when building SQL. New columns go above it.
        ''' </summary>
        ListEnd

    End Enum

    ''' <summary>
    ''' 発注選択時検索条件(履歴データを含む、を指定した場合に設定可)
    ''' </summary>
    Public Enum genmFK03HtuInitialCond_LogData As Integer
        ''' <summary>初期条件に指定無し。</summary>
        OutOfUse
        ''' <summary>履歴データ含の場合用</summary>
        Include
        ''' <summary>履歴データは含まない場合用</summary>
        Declude
    End Enum

    ''' <summary>
    ''' 検索時ソート順
    ''' </summary>
    Public Enum genmFK03HtuSort As Integer
        ''' <summary>
        ''' 伝票日付->伝票NO順
        ''' </summary>
        DEN_YMD = 0
        ''' <summary>
        ''' 最終更新日順
        ''' </summary>
        CHG_YMD = 1
        ''' <summary>
        ''' 伝票NO順
        ''' </summary>
        DEN_NO = 2
    End Enum

    ''' <summary>
    ''' 発注状態
    ''' </summary>
    Public Enum genmFK03HtuStateBit As Integer
        ''' <summary>
        ''' These are bit flags meant to be combined, for example Any = 1 Or 2 Or 4 = 7. They
        ''' are not the stored HTU_STATE values, where the sit state is written as 0.
        ''' </summary>
        Mit = 1
        Htu = 2
        Sit = 4
        Any = Mit Or Htu Or Sit
        Lock = 128
    End Enum

    ''' <summary>
    ''' 入荷状況初期設定値
    ''' </summary>
    Public Enum genmFK03InitialCond_NyuukaFl As Integer
        ''' <summary>
        ''' 未入荷分。
        ''' </summary>
        Mi = 0

        ''' <summary>
        ''' This selects completed receipts only. Any (-1) leaves the receipt condition unset.
        ''' </summary>
        All = 1

        ''' <summary>
        ''' 指定なし
        ''' </summary>
        Any = -1
    End Enum

    ''' <summary>
    ''' 発注選択時検索条件初期値
    ''' </summary>
    Public Structure gtypFK03HtuInitialCond
        ''' <summary>入荷状況初期検索条件デフォルト値</summary>
        Public Default_NyuukaFl As genmFK03InitialCond_NyuukaFl

        ''' <summary>発注状態初期条件(ビット指定)</summary>
        Public Default_HtuState As Integer

        ''' <summary>複数選択ならTrue</summary>
        Public CanMultiSelect As Boolean

        ''' <summary>伝票表示で行う場合はTrue</summary>
        Public CanUseDenpyoHyouji As Boolean
        ''' <summary>履歴データ初期条件</summary>
        Public Default_LogData As genmFK03HtuInitialCond_LogData


    End Structure

End Module
