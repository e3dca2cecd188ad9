''' <summary>
''' Shared enumerations and records. Values follow the code's comments where it states them
''' (KYOKA: 0 なし 1 あり; SIME_TYPE: 0 末 1 X 2 都度 3 繰越専用; 端数: 0 切捨 1 切上 2 四捨五入).
''' Several spellings that the parts use for one value stand as members of equal value.
''' </summary>
Public Class FKDef

    ''' <summary>
    ''' One numbering setting: SAIBANHOU takes a genmSaibanHou value (EikyuRenban 0, Nyuryoku 1),
    ''' and DEN_NO, MIN_NO and MAX_NO are plain Integers that this structure never range-checks.
    ''' </summary>
    Public Structure typSaiban
        Public DATA_NO As Integer
        Public SAIBANHOU As genmSaibanHou
        Public DEN_NO As Integer
        Public MIN_NO As Integer
        Public MAX_NO As Integer
    End Structure

    ''' <summary>Tax total of one tax code and rate.</summary>
    Public Structure gtypTotalByZeirit
        Public KAZEI_CD As String
        Public ZEIRIT As Decimal
        Public KIN As Decimal
        Public ZEI As Decimal
        ''' <summary>
        ''' IKKATUZEI is the only field that FRM_COM01_ZeiMeisai writes back after the user edits
        ''' it; the dialog shows KAZEI_RM, ZEIRIT and ZEIOFF read-only.
        ''' </summary>
        Public IKKATUZEI As Decimal
        Public KAZEI_RM As String
        Public ZEIOFF As Decimal
        Public HasuuZei As Decimal
        ''' <summary>
        ''' A newly declared structure value leaves KAZEI_CD and KAZEI_RM as Nothing rather than
        ''' empty, so call Initialize before calling string methods such as Trim on them, or before
        ''' adding amounts to a reused value.
        ''' </summary>
        Public Sub Initialize()
            KAZEI_CD = "" : KAZEI_RM = "" : ZEIRIT = 0 : KIN = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : HasuuZei = 0
        End Sub
    End Structure

    ''' <summary>Tax total of one tax code and rate of a purchase slip, with its credit (Kake) and expense (Syokeihi) parts.</summary>
    Public Structure gtypTotalByZeirit_Sir
        ''' <summary>
        ''' Holds the same totals as gtypTotalByZeirit, with each amount split again into a Kake_
        ''' group and a Syokeihi_ group of five amounts, and a line count for each group.
        ''' </summary>
        Public KAZEI_CD, KAZEI_RM As String
        Public ZEIRIT, KIN, ZEIOFF, ZEI, IKKATUZEI, HasuuZei As Decimal
        Public Kake_KIN, Kake_ZEIOFF, Kake_ZEI, Kake_IKKATUZEI, Kake_HasuuZei As Decimal
        Public Syokeihi_KIN, Syokeihi_ZEIOFF, Syokeihi_ZEI, Syokeihi_IKKATUZEI, Syokeihi_HasuuZei As Decimal
        Public Kake_LineCnt, Syokeihi_LineCnt As Integer
        ''' <summary>
        ''' Resets all 20 fields, including both line counts, so any counting or summing must start
        ''' after this call.
        ''' </summary>
        Public Sub Initialize()
            KAZEI_CD = "" : KAZEI_RM = "" : ZEIRIT = 0 : KIN = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : HasuuZei = 0
            Kake_KIN = 0 : Kake_ZEIOFF = 0 : Kake_ZEI = 0 : Kake_IKKATUZEI = 0 : Kake_HasuuZei = 0 : Kake_LineCnt = 0
            Syokeihi_KIN = 0 : Syokeihi_ZEIOFF = 0 : Syokeihi_ZEI = 0 : Syokeihi_IKKATUZEI = 0 : Syokeihi_HasuuZei = 0 : Syokeihi_LineCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Only Ari (1) is named, so a field left at its default of 0 matches no member and is never
    ''' equal to Ari.
    ''' </summary>
    Public Enum genmAkakuroTenkiKbn
        Ari = 1
    End Enum

    ''' <summary>
    ''' None and Null are both 0, and Normal and Local are both 1, so a field set to Local compares
    ''' equal to Normal, and ToString may return either name.
    ''' </summary>
    Public Enum genmCarKeiFl
        None = 0
        Null = 0
        Normal = 1
        Kei = 2
        Local = 1
    End Enum

    ''' <summary>
    ''' The members are not in value order and several share a value: Normal and Jyojyo are 1; Bus,
    ''' Maikuro and Micro are 2; Special and SpecialCar are 4; Bike and Motersai are 5. So Bus
    ''' compares equal to Micro.
    ''' </summary>
    Public Enum genmCarSyuFl
        None = 0
        Null = 0
        Normal = 1
        Truck = 3
        Bus = 2
        Jyojyo = 1
        Maikuro = 2
        Micro = 2
        Bike = 5
        Motersai = 5
        Special = 4
        SpecialCar = 4
    End Enum

    Public Enum genmCheck3Type
        NoCheck = 0
        None = 0
        Warning = 1
    End Enum

    ''' <summary>
    ''' The values run from 0 to 15 with no gaps, following the alphabetical order of the names.
    ''' </summary>
    Public Enum genmColM01
        iDTL2_SKYMD = 0
        iGNK_KAN_TOT = 1
        iGNK_TNK = 2
        iHIN_SYU_BNR = 3
        iHTN_SU = 4
        iIRISU = 5
        iKEISU = 6
        iKHN_GNK_TNK = 7
        iKHN_KIN = 8
        iKHN_KOKK = 9
        iKIN_JYU = 10
        iMIT_HMMI_CD = 11
        iMIT_KHN_TNK = 12
        iMIT_SU = 13
        iMIT_TNK = 14
        iSYO_KIGO = 15
    End Enum

    Public Enum genmFbFl
        Sinai = 0
        Suru = 1
    End Enum

    Public Enum genmFbKozaSyu
        Atukari = 0
    End Enum

    Public Enum genmFbTesuryoFl
        Syuugaku = 0
    End Enum

    ''' <summary>
    ''' All = -1 lies outside genmGenkaHou's values 0 to 2, so it can never equal a stored method.
    ''' </summary>
    Public Enum genmFindGenkaHou
        All = -1
    End Enum

    ''' <summary>
    ''' All = -1 comes before the same Valid 0 and InValid 1 that genmIdleValidKbn uses, so any
    ''' other member matches a stored value number for number.
    ''' </summary>
    Public Enum genmFindIdleValidKbn
        All = -1
        Valid = 0
        InValid = 1
    End Enum

    ''' <summary>
    ''' Jisya 0 and Tasya 1 match genmJisyaTasyaFl, and All = -1 is the only value that has no
    ''' stored counterpart.
    ''' </summary>
    Public Enum genmFindJisyaTasyaFl
        All = -1
        Jisya = 0
        Tasya = 1
    End Enum

    Public Enum genmFindKakerituYouhi
        All = -1
    End Enum

    ''' <summary>
    ''' Sonota 0 and Car 1 match genmKizaiFl, and All = -1 is outside both.
    ''' </summary>
    Public Enum genmFindKizaiFl
        All = -1
        Sonota = 0
        Car = 1
    End Enum

    Public Enum genmFindSyokeihiKbn
        All = -1
    End Enum

    ''' <summary>
    ''' All = -1 lies outside genmTanaHou's values 0 to 3.
    ''' </summary>
    Public Enum genmFindTanaHou
        All = -1
    End Enum

    Public Enum genmFindTapinFl
        All = -1
        NotNeed = 0
        Need = 1
    End Enum

    ''' <summary>
    ''' NotNeed 0 and Need 1 match genmZaikoYouhi, with All = -1 added ahead of them.
    ''' </summary>
    Public Enum genmFindZaikoYouhi
        All = -1
        NotNeed = 0
        Need = 1
    End Enum

    Public Enum genmFuriHouFl
        Fs = 0
    End Enum

    ''' <summary>
    ''' MstNothing and StandardCost are both 0, so a test for one is also true for the other.
    ''' </summary>
    Public Enum genmGenkaHou
        MstNothing = 0
        StandardCost = 0
        LastSir = 1
        SoukoMovingAvg = 2
    End Enum

    ''' <summary>
    ''' Cash, Genka and Genkin all equal 2, so any one of them matches the same stored value.
    ''' </summary>
    Public Enum genmGenKakeFl
        None = 0
        Kake = 1
        Cash = 2
        Genka = 2
        Genkin = 2
    End Enum

    Public Enum genmGM_In_Out_Flg
        Kihon = 1
        Man = 0
    End Enum

    ''' <summary>
    ''' Seven names share 0, while KihonLine and RentalKihon share 1; GyouNomi 2 and RentalOneDen 3
    ''' each have one name. genmGyousyuType uses the same 0 and 1.
    ''' </summary>
    Public Enum genmGyoSyuFl
        Body = 0
        Meisai = 0
        NmlLine = 0
        Normal = 0
        NormalLine = 0
        NrmLine = 0
        tuujyou = 0
        KihonLine = 1
        RentalKihon = 1
        GyouNomi = 2
        RentalOneDen = 3
    End Enum

    Public Enum genmGyousyuType
        kihon = 1
        normal = 0
    End Enum

    Public Enum genmHaibunHouFl
        Over = 0
        Ritu = 1
    End Enum

    ''' <summary>
    ''' Haihai, Haitatu and UriHaitatu are 0, and Henpin and UriHenkyaku are 1, which is the same
    ''' split as genmKB_HAIHEN.
    ''' </summary>
    Public Enum genmHaihenFl
        Haihai = 0
        Haitatu = 0
        Henpin = 1
        UriHaitatu = 0
        UriHenkyaku = 1
    End Enum

    Public Enum genmHikitoriPrnFl
        None = 0
        Normal = 1
        Common = 2
    End Enum

    Public Enum genmHINSYU
        Touroku = 0
        Tourokuzumi = 1
    End Enum

    ''' <summary>
    ''' Eight names equal 101, including Rental, Rent_Kihon and OTHER, and 61, 121 and 131 also have
    ''' several names each. So a comparison cannot tell Rental from OTHER, and ToString may return
    ''' any name of the group.
    ''' </summary>
    Public Enum genmHinSyuBnr
        Hanbai = 0
        Hanbai_HimituKaisya = 101
        KihonKst = 61
        KotenKstWithoutKyuyo = 101
        Kusa = 101
        Messon = 51
        None = 0
        OTHER = 101
        Rent_Higime = 111
        Rent_HigimeIkkatu = 102
        Rent_Ikkatu = 101
        Rent_Itigetsu = 101
        Rent_Khk = 131
        Rent_KiHiwariTuki = 131
        Rent_Kihon = 101
        Rent_KihonRoyaltyTuki = 121
        Rent_Man = 121
        Rent_Messon_Tnkset = 61
        Rent_Normal = 121
        Rent_Pls1 = 131
        Rent_Tukigime = 121
        Rent_TukigimeHiwari = 131
        Rent_TukigimeHiwariNew = 141
        Rent_TukigimeIkkatu = 61
        Rent_TukigimeOnly = 121
        Rental = 101
        Sale_Mono = 100
        SystemUse = 61
        SystemUse_Jokyaku = 63
        SystemUse_KaisiZai = 62
        Syukka = 91
        Uriage_Zeikomi = 0
    End Enum

    Public Enum genmHinSyuSiyo
        SiyoOn = 1
    End Enum

    ''' <summary>
    ''' Uses the same values 0 to 5 as genmHinUtiFl, and adds Sonota as 6.
    ''' </summary>
    Public Enum genmHinSyuUtiwakeFl
        Rental = 0
        Kihon = 1
        Hanbai = 2
        Seibi = 3
        Untin = 4
        Nenryo = 5
        Sonota = 6
    End Enum

    Public Enum genmHinUtiFl
        Rental = 0
        Kihon = 1
        Hanbai = 2
        Seibi = 3
        Untin = 4
        Nenryo = 5
    End Enum

    ''' <summary>
    ''' APL_OK and FK_SUCCESS_Normal are both 0, APL_INFO is 1 and APL_ERR is -255, so a "&lt; 0"
    ''' test picks out only the error value.
    ''' </summary>
    Public Const APL_OK As Integer = 0
    Public Const APL_INFO As Integer = 1
    Public Const APL_ERR As Integer = -255
    Public Const FK_SUCCESS_Normal As Integer = 0
    Public Const genmChoboNashi As Integer = 15
    Public Const genmDenMishou As Integer = 999999999
    ''' <summary>
    ''' This is the same 101 as genmHinSyuBnr.Rental and its other seven equal members.
    ''' </summary>
    Public Const genmRM_HINSYU_RENTAL As Integer = 101
    Public Const genmsubbi As Integer = 1
    Public Const genmNormal As Integer = 0
    Public Const SIME_YMD_FLAG_ON As Integer = 1

    Public Enum gunyHIWARI_TNK_HSU_HOU_enm
        SITEI_SYOSU_HASU_TASU = 1
    End Enum

    Public Enum genmHiwariTnkHou
        Hsu30 = 0
    End Enum

    Public Enum genmHoshoTourokusaki
        Souko = 0
    End Enum

    Public Enum genmHOSYO_TOUROKUSAKI
        Toksk = 0
    End Enum

    ''' <summary>
    ''' The members pair up by value: Syu and Situgen are 0, Nyu and Nyusyu are 1, inValid and Mukou
    ''' are 2.
    ''' </summary>
    Public Enum genmHosyoSeqFl
        inValid = 2
        Mukou = 2
        Nyu = 1
        Syu = 0
        Nyusyu = 1
        Situgen = 0
    End Enum

    Public Enum genmHoSyoTouroku
        FkHonsya = 0
    End Enum

    Public Enum genmHosyoTourokusaki
        Bumon = 0
    End Enum

    Public Enum genmHenSumiFl
        Mi = 0
        Sumi = 1
    End Enum

    Public Enum genmHtuState
        Mitumori = 1
        SiharaiMisyori = 2
    End Enum

    Public Enum genmIdleValidFl
        Valid = 0
    End Enum

    Public Enum genmIdleValidKbn
        Valid = 0
        InValid = 1
    End Enum

    Public Enum genmInpTanKbn
        Login = 1
    End Enum

    Public Enum genmJisyaTasyaFl
        Jisya = 0
        Tasya = 1
    End Enum

    Public Enum genmJyuRelayFl
        Nasi = 0
        Ari = 1
    End Enum

    Public Enum genmJyuState
        Jutyu = 0
    End Enum

    Public Enum genmJyuSumiFl
        Taisyogai = 0
        JyutyuZumi = 1
        MitumoriZan = 2
    End Enum

    ''' <summary>
    ''' Nashi and Non are both 0, and no member has the value 2.
    ''' </summary>
    Public Enum genmKaikeiSoft
        Nashi = 0
        Non = 0
        Yayoi = 1
        Bugyo_i = 3
        Daijin = 4
    End Enum

    Public Enum genmKaisyuSyuFl
        Nasi = 0
        Furikomi = 1
        Genkin = 2
        KogitteFl = 3
        Koufuri = 4
        Kuchibari = 5
        Tegata = 6
    End Enum

    Public Enum genmKakerituYouhi
        NotNeed = 0
        Need = 1
    End Enum

    Public Enum genmKB_HAIHEN
        Haisya = 0
        Henpin = 1
    End Enum

    ''' <summary>
    ''' Keijo, Sumi and Zumi all equal 1, and only Mi is 0.
    ''' </summary>
    Public Enum genmKeijoFl
        Mi = 0
        Keijo = 1
        Sumi = 1
        Zumi = 1
    End Enum

    Public Enum genmKeizoku_Fl
        Syukka = 0
    End Enum

    Public Enum genmKensyuPrnFl
        None = 0
        Normal = 1
        Common = 2
    End Enum

    Public Enum genmKidoSts
        PG_Hyoji = 15
        PG_Kidou = 16
    End Enum

    Public Enum genmKizaiFl
        Sonota = 0
        Car = 1
    End Enum

    Public Enum genmKngFugo
        Minus = 0
        Plus = 1
    End Enum

    ''' <summary>
    ''' Values 0 to 2 follow the rounding codes in the summary and match genmTaxHsuFl. Values 3 to 8
    ''' and 12 exist only here, so only 0 to 2 carry over unchanged between the two enums.
    ''' </summary>
    Public Enum genmKngHsuFl
        Down = 0
        Kirisute = 0
        Kiriage = 1
        Sisyagonyu = 2
        UpDown = 2
        iKKS = 3
        KngHsuFlNoFl = 4
        Nasi = 5
        None = 6
        Nyuji = 7
        Tikan = 8
        KNG_HSU_FL_Maru2 = 12
    End Enum

    Public Enum genmKnskInitJigyou
        Nasi = 0
        LoginJigyou = 1
    End Enum

    Public Enum genmKnskInitUriHin
        TanJigyou = 1
        Toksk = 2
    End Enum

    Public Enum genmKozaSyu
        Futu = 1
        Toza = 2
    End Enum

    Public Enum genmKyokaKbn
        Nashi = 0
        Ari = 1
    End Enum

    ''' <summary>
    ''' CurRec and CURRENT are both 0, Delete and Sakujyo are both 4, and no member has the value 3.
    ''' </summary>
    Public Enum genmLogKbn
        CurRec = 0
        CURRENT = 0
        Insert = 1
        Update = 2
        Delete = 4
        Sakujyo = 4
    End Enum

    ''' <summary>更新区分の表示名（履歴照会の画面）</summary>
    Public Shared Function LogKbnNm(ByVal PI_LogFl As genmLogKbn) As String
        ' The match is by value, so CurRec gives 現在 and Sakujyo gives 削除前. A 3, or any other
        ' number cast to this enum, falls through to (不明).
        Select Case PI_LogFl
            Case genmLogKbn.Insert : Return "新規"
            Case genmLogKbn.Update : Return "修正後"
            Case genmLogKbn.Delete : Return "削除前"
            Case genmLogKbn.CURRENT : Return "現在"
            Case Else : Return "(不明)"
        End Select
    End Function

    Public Enum genmLossFl
        Normal = 0
    End Enum

    Public Enum genmMeisaiBun
        Uriage = 0
    End Enum

    Public Enum genmMiharaiOption
        Ari = 1
    End Enum

    Public Enum genmMisyuj0Jun
        HinBnrCd1 = 3
        HinCd = 0
        HinKm = 1
        TrkYmd = 2
    End Enum

    Public Enum genmMitLossFl
        Taisyogai = 0
        NotSittyu = 0
        Sittyu = 1
    End Enum

    Public Enum genmMitState
        GenteiMitumori = 0
        KariMitumori = 10
        Mitumori = 1
        Sittyu = 0
        SokuHou = 0
    End Enum

    Public Enum genmNewCd
        PadLeft = 0
        Trim = 1
    End Enum

    Public Enum genmNhnPrnFl
        None = 0
        Normal = 1
        Common = 2
    End Enum

    Public Enum genmNhnSeqPrnFl
        None = 0
        Normal = 1
        Common = 2
    End Enum

    Public Enum genmNohinPrintFL
        eisei = 1
        fuyou = 0
    End Enum

    Public Enum genmNoYes
        No = 0
    End Enum

    Public Enum genmNyuImportFl
        none = 0
    End Enum

    ''' <summary>
    ''' The values do not follow progress order: All is 1 and Itibu is 2. So a range test such as
    ''' "&gt;= Itibu" would miss All; genmSyukkaFl has the same layout.
    ''' </summary>
    Public Enum genmNyuukaFl
        Mi = 0
        Itibu = 2
        All = 1
    End Enum

    Public Enum genmOyaFl
        Ko = 0
        Oya = 1
    End Enum

    Public Enum genmRentMeisType
        Mihen = 0
    End Enum

    Public Enum genmRentSyukeiFl
        Syukei = 1
    End Enum

    Public Enum genmRirekiKbn
        No = 0
        Yes = 1
    End Enum

    Public Enum genmSaibanHou
        EikyuRenban = 0
        Nyuryoku = 1
    End Enum

    Public Enum genmSeibiFl
        Normal = 0
        Hanbai = 1
        Unchin = 2
    End Enum

    Public Enum genmSekPrnFl
        None = 0
        Normal = 1
    End Enum

    Public Enum genmSetOyakoFl
        Nasi = 0
        Ko = 1
    End Enum

    Public Enum genmSex
        Man = 0
        Woman = 1
    End Enum

    Public Enum genmSHADEN_SYU_FL
        KOMI = 0
    End Enum

    Public Enum genmShukkaKbn
        Chumon = 0
        Juryohin = 1
        Nouhinhikae = 2
        NouhinSei = 3
        Syukkashiji = 4
    End Enum

    Public Enum genmSihaKyoka
        No = 0
    End Enum

    Public Enum genmSimeiYmdFl
        NoInput = 0
        Input = 1
    End Enum

    ''' <summary>
    ''' Only 0 (seven names, including Tuki and NotSettle) and 2 (Tudo, MUSime) are named here; the
    ''' summary's values 1 and 3 have no member.
    ''' </summary>
    Public Enum genmSimeType
        genmSimeTuki = 0
        Getu = 0
        Month = 0
        SIMEBI = 0
        Tuki = 0
        Tukigime = 0
        IkkatsuSime = 0
        Tudo = 2
        MUSime = 2
        NotSettle = 0
    End Enum

    Public Enum genmSimeYmdFl
        Sitei = 1
        Uri = 0
        UriKijun = 0
    End Enum

    Public Enum genmSimeYmdOnFl
        Off = 0
    End Enum

    Public Enum genmSirhinTankaKbn
        SirHin = 1
    End Enum

    Public Enum genmSirskTkaSyurui
        ''' <summary>
        ''' HyojunUri is 2 here but 0 in genmTokskTkaSyurui, so converting a value between the two
        ''' enums by member name changes the number.
        ''' </summary>
        HyojunGenka = 0
        HyojunSir = 1
        HyojunUri = 2
    End Enum

    ''' <summary>
    ''' Siyousi is 2 while Siyou_Siyousi is 0, despite the similar names; SiyoOn and Siyou_SiyouSaki
    ''' are both 1.
    ''' </summary>
    Public Enum genmSiyoKbn
        SiyoOff = 0
        Siyou_Siyousi = 0
        Siyousi = 2
        SiyoOn = 1
        Siyou_SiyouSaki = 1
    End Enum

    Public Enum genmSoukoKbn
        ZaikoNotNeed = 0
        Jisya = 1
        Azuke = 2
        Azukari = 3
    End Enum

    Public Enum genmSurFugo
        Minus = 0
        Plus = 1
    End Enum

    Public Enum genmSY_Sumi_Flg
        Syuryo = 1
    End Enum

    Public Enum genmSyukeiHou
        DenYmd = 0
        SeqSime = 1
    End Enum

    Public Enum genmSyukkaFl
        Mi = 0
        Itibu = 2
        All = 1
    End Enum

    ''' <summary>
    ''' SyukkaYmd and StartYmd are both 0, the same value as genmSyuURIYMD.Start.
    ''' </summary>
    Public Enum genmSyukkaUriYmd
        SyukkaYmd = 0
        StartYmd = 0
        HaitYmd = 1
    End Enum

    Public Enum genmSyuURIYMD
        Start = 0
    End Enum

    Public Enum genmTakoFl
        Atukari = 0
    End Enum

    Public Enum genmTanaHou
        Kousin = 0
        LastSir = 1
        Tuujou = 2
        ZaikoTnk = 3
    End Enum

    Public Enum genmTankaFugo
        Minus = 0
        Plus = 1
    End Enum

    Public Enum genmTankaKbn
        Fuyou = 0
    End Enum

    Public Enum genmTankaUpdFl
        NoUpdate = 0
    End Enum

    ''' <summary>
    ''' chkOff and Tokusaki are 0, and chkOn and Genba are 1, so the checkbox state maps straight
    ''' onto the choice.
    ''' </summary>
    Public Enum genmTaxGenbaBetu
        chkOff = 0
        chkOn = 1
        Genba = 1
        Tokusaki = 0
    End Enum

    Public Enum genmTaxHasuFl
        Hasuokime = 0
        Ari = 1
    End Enum

    Public Enum genmTaxHsuFl
        Down = 0
        Kirisute = 0
        Kiriage = 1
        Sisyagonyu = 2
        UpDown = 2
    End Enum

    Public Enum genmTaxProc
        KomiTanka = 0
        TaxOn = 1
    End Enum

    ''' <summary>
    ''' Seven names share 0, four share 1 (DenBetu, Denpyou, DenSoto, Every_Denpyo) and three share
    ''' 9. FRM_COM01_ZeiMeisai's test for DenSoto therefore also holds for the other three names
    ''' that equal 1.
    ''' </summary>
    Public Enum genmTaxProcFl
        Nasi = 9
        DenBetu = 1
        DenKomi = 2
        DenMi = 3
        DenNuki = 4
        Denpyou = 1
        DenShiire = 6
        DenSoto = 1
        DenUri = 8
        DenUti = 2
        Every_Denpyo = 1
        Every_seikyu = 0
        Gaisai = 0
        Gaku = 13
        Hikaz = 14
        Ikkatu = 0
        Keisan_Sinai = 9
        MeisaiSoto = 3
        Mikeisan = 0
        NoZei = 19
        Seikyu = 0
        SeiqSoto = 0
        Seqsk = 0
        Soto = 23
        SotoUkeKeisanFix = 24
        SotoUkeToriShori = 25
        Touzitu = 9
    End Enum

    Public Enum genmTaxProcFlag
        Dennbi = 0
        Seikyuu = 1
    End Enum

    Public Enum genmTekiyou
        DataNo = 0
        TekiNm = 1
    End Enum

    ''' <summary>
    ''' Sumi and Zumi are both 1; Henko 2, Kaiten 3 and SaisiJisseki 4 each have one name.
    ''' </summary>
    Public Enum genmTensoFl
        Mi = 0
        Sumi = 1
        Zumi = 1
        Henko = 2
        Kaiten = 3
        SaisiJisseki = 4
    End Enum

    Public Enum genmTesuryoFl
        Mi = 0
        Haishin = 1
    End Enum

    Public Enum genmTesuuryoFl
        Sakihou = 1
        Touhou = 0
    End Enum

    Public Enum genmTHhinSyuBnr
        Haikibutsu = 0
    End Enum

    Public Enum genmTokhinTankaKbn
        TokHin = 1
    End Enum

    Public Enum genmTokskSyubetu
        Normal = 0
        Jisya = 1
    End Enum

    Public Enum genmTokskTkaSyurui
        ''' <summary>
        ''' Each of the values 0 to 5 has two names, for example UriTka1 equals Uriage_Tanka_1 (1),
        ''' and Sityou_Tanka 6 has one.
        ''' </summary>
        HyojunUri = 0
        Normal = 0
        Uriage_Tanka_1 = 1
        UriTka1 = 1
        Uriage_Tanka_2 = 2
        UriTka2 = 2
        Uriage_Tanka_3 = 3
        UriTka3 = 3
        Uriage_Tanka_4 = 4
        UriTka4 = 4
        Uriage_Genkatanka = 5
        UriGenTka = 5
        Sityou_Tanka = 6
    End Enum

    Public Enum genmTORIKAKARI
        AtMasrter = 0
    End Enum

    Public Enum genmUseZeiDenpyu
        No = 0
        Yes = 1
    End Enum

    Public Enum genmWebReportOption
        Ari = 1
    End Enum

    Public Enum genmYaku
        OtherJigyoOK = 1
    End Enum

    Public Enum genmYuukyukbn
        NoInput = 0
        Input = 1
    End Enum

    Public Enum genmZaikoKjn
        HaitYmd = 1
    End Enum

    Public Enum genmZaikoYouhi
        NotNeed = 0
        Need = 1
    End Enum

    Public Enum genmZeibun
        Uri = 1
    End Enum

    ''' <summary>
    ''' Denpyou and ZeideenAri are both 1, and NrmLine is 0.
    ''' </summary>
    Public Enum genmZeidenFl
        Denpyou = 1
        NrmLine = 0
        ZeideenAri = 1
    End Enum

    ''' <summary>
    ''' Denpyo and Denpyou are both 0; Gyou is 1 and Hanasu is 2.
    ''' </summary>
    Public Enum genmZeiSansyutu
        Denpyo = 0
        Denpyou = 0
        Gyou = 1
        Hanasu = 2
    End Enum

End Class
