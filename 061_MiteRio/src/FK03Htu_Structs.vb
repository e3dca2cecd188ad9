Partial Module FK03Htu
    ''' <summary>
    ''' 選択リスト用情報構造体
    ''' </summary>
    Public Structure gtypFK03HtuInfo
        ''' <summary>選択された対象データ</summary>
        Public SelLst As List(Of gtypFK03Htu)

        ''' <summary>選択が行われた場合は True</summary>
        Public IsSelected As Boolean

        ''' <summary>Form に閉じる指示の場合は True</summary>
        Public LetFormClose As Boolean

        ''' <summary>
        ''' A new list is created on every call instead of clearing the old one. A list already
        ''' returned to a caller keeps its contents.
        ''' </summary>
        Public Sub Initialize()
            SelLst = New List(Of gtypFK03Htu)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure


    ''' <summary>
    ''' 発注検索条件
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Structure gtypFK03Htu_Joken

        ''' <summary>
        ''' 伝票SEQ番号（開始）
        ''' </summary>
        Public HDATA_NO_from As String
        ''' <summary>
        ''' 伝票SEQ（終了）
        ''' </summary>
        Public HDATA_NO_to As String
        ''' <summary>
        ''' 発注伝票番号（開始）
        ''' </summary>
        Public HTU_NO_from As String
        ''' <summary>
        ''' 発注伝票番号（終了）
        ''' </summary>
        Public HTU_NO_to As String
        ''' <summary>
        ''' 伝票日付（開始）
        ''' </summary>
        Public DEN_YMD_from As String
        ''' <summary>
        ''' 伝票日付（終了）
        ''' </summary>
        Public DEN_YMD_to As String
        ''' <summary>
        ''' 発注先CD
        ''' </summary>
        Public SIRSK_CD As String
        ''' <summary>発注先名（近似）</summary>
        Public SIRSK_NM_like As String
        ''' <summary>
        ''' 発注状態条件（mit）
        ''' </summary>
        Public HTU_STATE_mit As Boolean
        ''' <summary>
        ''' 発注状態条件（htu）
        ''' </summary>
        Public HTU_STATE_htu As Boolean
        ''' <summary>
        ''' 発注状態条件（sit）
        ''' </summary>
        Public HTU_STATE_sit As Boolean
        ''' <summary>取引先CD</summary>
        Public TOKSK_CD As String
        ''' <summary>現場CD</summary>
        Public GENBA_CD As String
        ''' <summary>最終更新年月日From</summary>
        Public LastChgYmd_from As String
        ''' <summary>事業所CD</summary>
        Public JIGYOU_CD As String
        ''' <summary>部課CD</summary>
        Public BUKA_CD As String
        ''' <summary>担当者CD</summary>
        Public TAN_CD As String
        ''' <summary>摘要(近似)</summary>
        Public TEKI_NM_like As String
        ''' <summary>御担当(近似)</summary>
        Public GOTANTOU_like As String
        ''' <summary>入力者CD</summary>
        Public INPMAN As String
        ''' <summary>発注NO</summary>
        Public JYU_NO As String
        ''' <summary>入荷状態が入荷未完了</summary>
        Public NYUUKA_FL_mi As Boolean
        ''' <summary>入荷状態が入荷完了</summary>
        Public NYUUKA_FL_all As Boolean
        ''' <summary>品名CD</summary>
        Public HIN_CD As String
        ''' <summary>品名1(近似)</summary>
        Public HIN_NM1_like As String
        ''' <summary>納期開始日</summary>
        Public NOUKI_YMD_from As String
        ''' <summary>納期終了日</summary>
        Public NOUKI_YMD_to As String
        ''' <summary>内訳備考(近似)</summary>
        Public BIKOU_like As String
        ''' <summary>確認済みマーク条件</summary>
        Public MARK_on As Boolean
        ''' <summary>未確認マーク条件</summary>
        Public MARK_off As Boolean

        ''' <summary>抽出件数制限</summary>
        Public topN As Boolean

        ''' <summary>発注履歴データも対象とするならTrue</summary>
        Public LogData_Include As Boolean

        ''' <summary>ソートキー</summary>
        Public SortField As genmFK03HtuSort

        ''' <summary>ソート順</summary>
        Public SortAsc As Boolean

        ''' <summary>
        ''' The defaults mean "no filter": each True/True flag pair and each empty string add no
        ''' condition. The result is capped, history is excluded, and rows sort by order number
        ''' ascending.
        ''' </summary>
        Public Sub Initialize()
            Me.HDATA_NO_from = ""     '伝票SEQ番号（開始）
            Me.HDATA_NO_to = ""       '伝票SEQ（終了）
            Me.HTU_NO_from = ""       '発注伝票番号（開始）
            Me.HTU_NO_to = ""         '発注伝票番号（終了）
            Me.DEN_YMD_from = ""      '伝票日付（開始）
            Me.DEN_YMD_to = ""        '伝票日付（終了）
            Me.SIRSK_CD = ""          '発注先CD
            Me.SIRSK_NM_like = ""     '発注先名（近似）
            ' All three states set to True means no state condition is written.
            Me.HTU_STATE_mit = True   '発注状態条件（mit）
            Me.HTU_STATE_htu = True   '発注状態条件（htu）
            Me.HTU_STATE_sit = True   '発注状態条件（sit）
            Me.TOKSK_CD = ""               '取引先CD
            Me.GENBA_CD = ""            '現場CD
            Me.LastChgYmd_from = ""      '最終更新年月日From
            Me.JIGYOU_CD = ""             '事業所CD
            Me.BUKA_CD = ""               '部課CD
            Me.TAN_CD = ""                '担当者CD
            Me.TEKI_NM_like = ""          '摘要(近似)
            Me.GOTANTOU_like = ""         '御担当(近似)
            Me.INPMAN = ""                '入力者CD
            Me.JYU_NO = ""                '発注NO
            ' With both receipt flags equal, there is no receipt filter and no detail join.
            Me.NYUUKA_FL_mi = True  '入荷状態が入荷未完了
            Me.NYUUKA_FL_all = True '入荷状態が入荷完了
            Me.HIN_CD = ""                '品名CD
            Me.HIN_NM1_like = ""          '品名1(近似)
            Me.NOUKI_YMD_from = ""     '納期開始日
            Me.NOUKI_YMD_to = ""       '納期終了日
            Me.BIKOU_like = ""               '内訳備考(近似)
            Me.MARK_on = True       '確認済みマーク条件
            Me.MARK_off = True      '未確認マーク条件
            ' The cap is on by default. Callers that need every version turn it off after
            ' Initialize.
            Me.topN = True          '抽出件数制限
            Me.LogData_Include = False '発注履歴データも対象とするならTrue
            Me.SortField = genmFK03HtuSort.DEN_NO    'ソートキー
            Me.SortAsc = True                   'ソート順
        End Sub

        ''' <summary>
        ''' 発注明細検索必須チェック
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' D22_HTU_BDを結合しないとならない条件がセットされていればTrue
        ''' を返す</remarks>
        Public Function IsNeedBdJoin() As Boolean

            ' This list must match every condition in MakeSqlRead_FK03Htu that refers to HB. A
            ' condition added there without a matching check here leaves HB unjoined. When
            ' True, the join also drops DENKU_CD 965 and 975 lines.
            If Not Me.JYU_NO.Trim = "" OrElse                '発注NO
               (Me.NYUUKA_FL_mi <> Me.NYUUKA_FL_all) OrElse   '入荷状態
               Not Me.HIN_CD.Trim = "" OrElse                '品名CD
               Not Me.HIN_NM1_like.Trim = "" OrElse          '品名1(近似)
               Not Me.BIKOU_like.Trim = "" OrElse            '内訳備考
               Not Me.NOUKI_YMD_from.Trim = "" OrElse        '納期開始日
               Not Me.NOUKI_YMD_to.Trim = "" OrElse          '納期終了日
               (Me.MARK_on <> Me.MARK_off) Then              '確認マーク
                Return True
            End If
            Return False

        End Function

    End Structure


    ''' <summary>
    ''' 発注表示用構造体
    ''' </summary>
    Public Structure gtypFK03Htu

        ''' <summary>
        ''' This is a value type. Assigning it or adding it to a list copies all fields.
        ''' </summary>
        Public HDATA_NO As Integer               '伝票データSEQ
        Public HTU_NO As String                     '発注番号
        Public DEN_YMD As String                    '伝票日付
        Public NOUKI_YMD As String                  '納期日
        Public SIRSK_CD As String                   '発注先CD
        Public SIRSK_NM1 As String                  '発注先名1
        Public SIRSK_NM2 As String                  '発注先名2
        Public GENKAKE_FL As FKDef.genmGenKakeFl       '現金掛区分
        Public TAX_PROC_FL As FKDef.genmTaxProcFl      '消費税処理区分
        Public HTU_STATE As FKDef.genmHtuState         '発注状態
        Public TAN_RM As String                     '担当者略称

        ''' <summary>
        ''' The enum defaults are Kake, SeiqSoto and Mitumori. Fields that SetToStruct does not
        ''' read keep these values.
        ''' </summary>
        Public Sub Initialize()
            HDATA_NO = 0                            '伝票データSEQ
            HTU_NO = ""                             '発注番号
            DEN_YMD = ""                            '伝票日付
            NOUKI_YMD = ""                          '納期日
            SIRSK_CD = ""                           '発注先CD
            SIRSK_NM1 = ""                          '発注先名1
            SIRSK_NM2 = ""                          '発注先名2
            GENKAKE_FL = FKDef.genmGenKakeFl.Kake      '現金掛区分
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto     '消費税処理区分
            HTU_STATE = FKDef.genmHtuState.Mitumori    '発注状態
            TAN_RM = ""                             '担当者略称
        End Sub

    End Structure


End Module
