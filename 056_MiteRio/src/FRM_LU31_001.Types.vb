' Holds the form's mode values, the column positions for the main sheet and the voucher-total
' sheet, and the setup routine of the totals structure. Initialize first clears every field, then
' fills the structure in one of two ways. When PI_IsDenKei is true it loads one voucher's type,
' tax mode and numbers and takes the starting balance from the caller. Otherwise it loads a
' billing customer's code, names and starting balance from the row.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001

#Region "列挙定数"
    'モード
    Private Enum MyMode
        InitErr
        Init                '起動時
        Hyoji               '通常モード
    End Enum

    ''' <summary>列定義（メインシート表示）</summary>
    Private Enum enmCol1
        DenYmd              '日付
        HinCd               '品名CD
        Kikaku              '規格
        KikanFrom           '自
        TaniNm              '単位
        HinSyuRm            '物件種類
        Tukisu              '月数
        Zei                 '消費税
        Zeirit              '%
        DenkuRm             '伝区
        Blank3
        Blank4
        KesiYmd             '消込日付
        GenbaNm             '現場名
        Blank5
        DataType            '売上伝票／入金伝票
        ''' <summary>
        ''' Enum members count up from zero, so ListEnd is 16 here, one past the last real column,
        ''' DataType at 15.
        ''' </summary>
        ListEnd             '他の計算式でLIST最終行を指定
    End Enum

    ''' <summary>列定義（伝票計シート表示）</summary>
    Private Enum enmCol2
        DenNo               '伝票番号
        HinNm               '品名
        Blank1
        KikanTo             '至
        Sur                 '数量
        Tanka               '単価
        Nissu               '日数
        UriKin              '売上金額
        UriZeikomi          '売上金額（消費税込）
        Blank2
        NykKin              '入金額
        UriZandaka          '売上残高
        MiKesiKin           '未消込額
        Bikou               '備考
        TokskRm_Ko          '熊谷用得意先名略式
        DataNo              '補助（表示しない）伝票番号
        ''' <summary>
        ''' ListEnd is also 16 here, matching enmCol1, with DataNo the last real column at 15.
        ''' </summary>
        ListEnd             '他の計算式でLIST最終行を指定
    End Enum

#End Region

#Region "構造体定義"
    Partial Public Structure KeiStruct

        ''' <summary>
        ''' 開閉時データの設定
        ''' </summary>
        Public Sub Initialize(PI_IsDenKei As Boolean, ByRef PI_dataRow As DataRow, PI_UriStartZan As Decimal)
            ' Every field is reset first, so any field that the chosen branch or a missing row
            ' does not set keeps zero, empty or False.
            DataType = ""
            TaxProcFl = FKDef.genmTaxProcFl.SeiqSoto
            DataNo = 0
            DenNo = 0
            KeiNm = ""
            SeqskCd = ""
            SeqskRm = ""
            TokskNm1 = ""
            TokskNm2 = ""
            UriZei = 0
            UriKin = 0
            UriZeiOff = 0
            UriZeikomi = 0
            GenZei = 0
            GenKin = 0
            GenZeiOff = 0
            GenZeikomi = 0
            KesiYmd = ""
            ExistOtherKesiYmd = False
            MiKesiKin = 0
            UriNykKin = 0
            UriStartZan = 0
            UriCurrentZan = 0
            Genkake_Fl = 0
            LineSu = 0

            ' This branch returns early, so UriCurrentZan stays 0 for voucher totals.
            If PI_IsDenKei Then ' 開閉時データ
                If Not (PI_dataRow Is Nothing) Then
                    'PI_dataRowから取得
                    DataType = CStr(PI_dataRow("DATA_TYPE"))
                    TaxProcFl = CType(CInt(PI_dataRow("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                    DataNo = CInt(PI_dataRow("DATA_NO"))
                    DenNo = CInt(PI_dataRow("DEN_NO"))
                    Genkake_Fl = CInt(PI_dataRow("GENKAKE_FL"))

                End If

                ' Only "5" gives the sales voucher label; any other value, including the empty
                ' string left when the row is Nothing, gives the payment label.
                If DataType = "5" Then
                    KeiNm = "売上伝票"
                Else
                    KeiNm = "入金伝票"
                End If

                ' Here the starting balance comes from the argument, never from the row.
                UriStartZan = PI_UriStartZan
                Return
            End If

            If Not (PI_dataRow Is Nothing) Then
                SeqskCd = Trim(CStr(PI_dataRow("SEQSK_CD")))
                TaxProcFl = CType(CInt(PI_dataRow("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                ' KeiNm and SeqskRm both take the trimmed SEQSK_RM value.
                KeiNm = Trim(CStr(PI_dataRow("SEQSK_RM")))
                SeqskRm = Trim(CStr(PI_dataRow("SEQSK_RM")))
                TokskNm1 = Trim(CStr(PI_dataRow("TOKSK_NM1")))
                TokskNm2 = Trim(CStr(PI_dataRow("TOKSK_NM2")))
                UriStartZan = CDec(PI_dataRow("START_ZAN"))
            End If
            ' The running balance begins at the starting balance; START_ZAN 12000 gives 12000, and
            ' a missing row leaves both 0.
            UriCurrentZan = UriStartZan

        End Sub

    End Structure

#End Region

End Class
