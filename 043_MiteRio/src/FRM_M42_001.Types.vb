' Declares the nested types the rest of this partial form class uses: an operating-mode
' enumeration, an enumeration fixing the list tab's column order, a two-value target enumeration,
' and a structure pairing a code with a row index. No enumeration member has an explicit value, so
' each member's value is its zero-based position.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports Microsoft.VisualBasic
Imports System.Linq.Expressions

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "宣言エリア"

    '列挙型（動作モード）
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is 0, which is also the value of a MyMode variable that was never assigned.
        ''' </summary>
        InitErr         '初期処理でエラー
        ItiranInit      '一覧初期表示
        ItiranChanged   '一覧メンテモード
        KobetuInit      '個別初期表示
        KobetuAdd       '個別追加
        KobetuEdit      '個別編集
        KobetuEditChanged '個別編集変更あり
    End Enum

    '列挙型（一覧タブ　列順）
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Members count up from 0 in declaration order, so HenkoFlg is 0, DelBtn 1 and Cd 2.
        ''' Inserting or moving a member shifts the value of every member after it.
        ''' </summary>
        HenkoFlg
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
        Bikou
        Bikou2
        Bikou3
        Km
        Gotantou
        EigTntCd
        EigTntRm
        JigyouCd
        JigyouRm
        OyaFl
        OyaFlNm
        SihskCd
        SimeType
        SimeTypeNm
        KaisyuCdTudo
        KaisyuNmTudo
        SimeYmd1
        KaisyuCd1
        KaisyuNm1
        GenkakeFl
        GenkakeFlNm
        TesuuryoFl
        TesuuryoFlNm
        TegataSite
        SirskSyubetu
        SirskSyubetuNm
        KngHsuFl
        KngHsuFlNm
        TaxProcFl
        TaxProcFlNm
        TaxHsuFl
        TaxHsuFlNm
        KozaCd
        KozaNm
        YayoiHjo
        BugyoTorisk
        DaijinHjo
        SousaiTokskCd
        SousaiTokskRm
        TkaSyurui
        TkaSyuruiNm
        TkaKakeRate
        ChuPrnFl
        ChuPrnFlNm
        SirskBnrCd
        SirskBnrNm
        SirskKbn1
        SirskKbn2
        SirskKbn3
        SirskKbn4
        SirskKbn5
        SiyoKbn
        SiyoKbnNm
        FbFl
        FbFlNm
        FbBankCd
        FbBankNm
        FbBankKn
        FbSitenCd
        FbSitenNm
        FbSitenKn
        FbKozaNo
        FbKozaSyu
        FbKozaSyuNm
        FbKozaKn
        FbTakoFl
        FbTakoFlNm
        FbTesuryoFl
        FbTesuryoFlNm
        FbTesuryo
        FbFuriHouFl
        FbFuriHouFlNm
        ShaSimYmd
        '*****2012/2/15 Ins Start ****************************************
        TrkYmd
        '*****2012/2/15 Ins End ****************************************
        '*****2012/2/20 Ins Start ****************************************
        MntYmd
        '*****2012/2/20 Ins End ****************************************
        Inpman
        ''' <summary>
        ''' Cnter is the last member, so its value is one less than the member count.
        ''' </summary>
        Cnter
    End Enum

    Public Enum enmTaisyo As Integer
        Itiran
        Kobetu
    End Enum

    ''' <summary>
    ''' Initialize is needed because a default instance leaves hjoCd as Nothing and rowIdx as 0,
    ''' which could be taken for the first row. -1 marks that no row is held.
    ''' </summary>
    Structure hjoCheck
        Dim hjoCd As String
        Dim rowIdx As Integer
        Public Sub Initialize()
            hjoCd = ""
            rowIdx = -1
        End Sub
    End Structure

#End Region

End Class
