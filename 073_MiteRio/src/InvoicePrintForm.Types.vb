' Groups the nested types the form uses for its mode, running totals, per-tax-rate totals, column
' indexes and top-page kind. typSeiqInfo's AddKin adds each amount into three total sets at once,
' while typTotalByZeirit holds one tax rate and class group that Initialize resets.
Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

    ''' <summary>Form動作モード設定</summary>
    Private Enum MyMode
        InitErr
        Init
        Display
    End Enum

    ''' <summary>親項目、明細項目セット</summary>
    Partial Private Structure typSeiqInfo


        ''' <summary>
        ''' Adds the same four amounts to the tokskKei, genbaKei and seqMei sets, keeping all three
        ''' equal in step; passing 100 and 10 raises each Nuki by 100 and each Zei by 10, with the
        ''' _Kihon pair summed separately.
        ''' </summary>
        Public Sub AddKin(ByVal PI_zeioff As Decimal,
                          ByVal PI_zei As Decimal,
                          ByVal PI_zeioff_Kihon As Decimal,
                          ByVal PI_zei_Kihon As Decimal)


            Me.tokskKeiNuki += PI_zeioff
            Me.tokskKeiZei += PI_zei
            Me.tokskKeiNuki_Kihon += PI_zeioff_Kihon
            Me.tokskKeiZei_Kihon += PI_zei_Kihon

            Me.genbaKeiNuki += PI_zeioff
            Me.genbaKeiZei += PI_zei
            Me.genbaKeiNuki_Kihon += PI_zeioff_Kihon
            Me.genbaKeiZei_Kihon += PI_zei_Kihon

            Me.seqMei_KeiNuki += PI_zeioff
            Me.seqMei_KeiZei += PI_zei
            Me.seqMei_KeiNuki_Kihon += PI_zeioff_Kihon
            Me.seqMei_KeiZei_Kihon += PI_zei_Kihon


        End Sub

    End Structure

    ''' <summary>集計-請求、税率別課税区分別合計データ格納用ストラクチャー</summary>
    Private Structure typTotalByZeirit
        Public ZEIRIT As Decimal
        Public TaxClassCode As String
        Public TaxClassShortName As String
        Public Amount As Decimal
        Public ZEIOFF As Decimal
        Public LumpSumTax As Decimal

        ''' <summary>
        ''' Zeroes the amounts and sets the strings to empty rather than Nothing; a reused value
        ''' otherwise keeps its earlier sums.
        ''' </summary>
        Public Sub Initialize()
            Me.ZEIRIT = 0
            Me.TaxClassCode = ""
            Me.TaxClassShortName = ""
            Me.Amount = 0
            Me.ZEIOFF = 0
            Me.LumpSumTax = 0
        End Sub
    End Structure
    ''' <summary>列インデックス</summary>
    Private Enum enmCol 'チェッカー＞カラム情報
        SeqskCd
        SeqskKm
        SeqskNm
        Zenkai
        KonkaiNyu
        Kurikosi
        KonkaiUri_Nuki  '今回売上
        KonkaiZei
        KonkaiUri
        KonkaiZan
        LastSeqSimeYmd
        IssueTypeName
        JigyouRm
        NyukinGrpKbn
        ''' <summary>
        ''' ListEnd is 14, the count of the columns listed before it.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>トップページ種別</summary>
    Private Enum topPageType
        Kagami = 0      '鏡
        Utiwake = 1     '請求内訳
    End Enum


End Class
