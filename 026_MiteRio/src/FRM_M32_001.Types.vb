' Nested types for this form: a structure that pairs a code string with a row index, an enum of
' processing modes, an enum of two display targets (list and individual), and constants giving
' each Spread grid column its index.
Imports GrapeCity.Win.Editors


Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Pairs a code with a grid row index. A structure created with New starts with rowIdx 0 and
    ''' hjoCd Nothing, so call Initialize to get the empty string and the -1 sentinel, which no
    ''' valid row index can equal.
    ''' </summary>
    Public Structure hjoCheck
        Dim hjoCd As String
        Dim rowIdx As Integer
        Public Sub Initialize()
            Me.hjoCd = ""
            Me.rowIdx = -1
        End Sub
    End Structure
    ''' <summary>出力ステータス（処理制御フラグ）</summary>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Zero is the default value of an uninitialized MyMode variable, so a mode that was never
        ''' set reads as InitErr.
        ''' </summary>
        InitErr = 0
        ItiranInit = 1   ' 一覧初期表示
        ItiranChanged = 2   ' 一覧変更
        KobetuInit = 3  ' 個別初期
        KobetuAdd = 4   '個別追加
        KobetuEdit = 5  ' 個別変更
        KobetuEditChanged = 6  ' 個別変更：データ更新完了
    End Enum
    ''' <summary>
    ''' The members take the implicit values 0 and 1.
    ''' </summary>
    Public Enum enmTaisyo As Integer
        Itiran
        Kobetu
    End Enum
    ''' <summary>
    ''' Spread項目位置定数
    ''' </summary>
    Enum enmCol As Integer
        ''' <summary>
        ''' Only the first member has an explicit value. Each later member is one more than the one
        ''' before, so Cd is 2. Inserting or removing a member shifts the index of every column
        ''' after it.
        ''' </summary>
        HenkoFlg = 0
        DelBtn
        Cd
        Nm1
        Nm2
        KeisyoNm
        Rm
        PostNo
        Adr1
        Adr2
        Telno
        Faxno
        Mail
        Url
        Km
        Bikou
        Bikou2
        Bikou3
        Gotantou
        SiyoKbn
        SiyoKbnNm
        EigTntCd
        EigTntRm
        JigyouCd
        JigyouRm
        OyaFl
        OyaFlNm
        SeqskCd
        SimeType
        SimeTypeNm
        SimeYmd1
        ChuketMd
        HonketMd
        NyukinGrpKbn
        KaisyuCd1
        KaisyuCdTudo
        ChuketKaisyuCd
        HonketKaisyuCd
        SekPrnFl
        SekPrnFlNm
        KngHsuFl
        KngHsuFlNm
        TaxProcFl
        TaxProcFlNm
        TaxGenbaBetu
        TaxGenbaBetuNm
        TaxHsuFl
        TaxHsuFlNm
        GenkakeFl
        GenkakeFlNm
        TokskSyubetu
        TokskSyubetuNm
        TesuuryoFl
        TesuuryoFlNm
        TegataSite
        KozaCd
        KozaNm
        SousaiSirskCd
        SousaiSirskRm
        YayoiHjo
        BugyoTorisk
        DaijinHjo
        IraininNm
        JidoHikiYouhi
        JidoHikiKozaFl
        JidoHikiKozaFlNm
        JidoBankCd
        JidoBankNm
        JidoSitenCd
        JidoSitenNm
        JidoKozaSyu
        JidoKozaSyuNm
        JidoKozaNo
        JidoMeigi
        Ysn_t_day
        Ysn_t_gak
        Ysn_r_day
        Ysn_r_gak
        HosyoSeqKbn
        HosyoSeqKbnNm
        HosyoNissu
        TkaSyurui
        TkaSyuruiNm
        TkaKakeRate
        TkaSyuruiRent
        TkaSyuruiRentNm
        TkaKakeRateRent
        TkaSyuruiKihon
        TkaSyuruiKihonNm
        TkaKakeRateKihon
        NhnPrnFl
        NhnPrnFlNm
        NhnSeqPrnFl
        NhnSeqPrnFlNm
        HikitoriPrnFl
        HikitoriPrnFlNm
        KensyuPrnFl
        KensyuPrnFlNm
        TokskBnrCd
        TokskBnrNm
        TokskKbn1
        TokskKbn2
        TokskKbn3
        TokskKbn4
        TokskKbn5
        SeiqSimYmd
        SeiqKakuteiYmd
        TrkYmd
        MntYmd
        Inpman
        Cnter
        PreJigyouCd
        ''' <summary>
        ''' Works as a column count rather than as a real column: with HenkoFlg at 0, ListEnd is
        ''' 112.
        ''' </summary>
        ListEnd
    End Enum

End Class
