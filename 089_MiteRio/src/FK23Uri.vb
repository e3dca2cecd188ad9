''' <summary>売上の共通計算（金額・原価の自動計算、遊休日数、保証残日数）</summary>
Public Module FK23Uri
    Public Enum enmSyoriType
        Normal = 0
    End Enum

    ''' <summary>自動継続の条件</summary>
    Public Structure gtypKeizokuJoken
        Dim SIME_YMD As String
        Dim SEQSK_CD_List As List(Of String)
        Dim SEQSK_CD_csv As String
        Dim SyoriType As enmSyoriType
        Dim AraikaeFl As Boolean
        Public Sub Initialize()
            SIME_YMD = "" : SEQSK_CD_List = New List(Of String) : SEQSK_CD_csv = "" : SyoriType = enmSyoriType.Normal : AraikaeFl = False
        End Sub
    End Structure

    Public Structure gtypSyukkaData
        Dim SYUKKA_DATA_NO As Integer
    End Structure

    ''' <summary>売上・回収方法のクラスが作られているかを確かめる。0:成功 -255:未作成</summary>
    Public Function Initialize(ByRef PI_clsUri As CLS_D11_Uri, ByRef PI_clsKaisyu As CLS_M23_Kaisyu, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        If PI_clsUri Is Nothing OrElse PI_clsKaisyu Is Nothing Then
            PO_ErrMsg = "FK23Uri初期化エラー  売上クラスまたは回収方法クラスがNothingです"
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>売上金額の自動計算（保証日数なし）。PI_IsKessan は決算繰越の呼出しを示す。</summary>
    Public Function AutoCalc_Kin(ByVal PI_DenkuCd As String, ByVal PI_HinSyuBnr As genmHinSyuBnr, ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal, ByVal PI_Tukisu As Decimal,
                                 ByVal PI_Nissu As Decimal, ByVal PI_KngHsuFl As genmKngHsuFl, ByRef PO_Kin As Decimal,
                                 Optional ByVal PI_IsKessan As Boolean = False, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer
        '売上の伝区 5xx は受注の伝区 4xx と同じ計算
        Return FK22_AutoCalc_Kin_Jyu(If(PI_DenkuCd Like "5##", "4" & PI_DenkuCd.Substring(1), PI_DenkuCd), PI_HinSyuBnr, PI_Sur, PI_Tanka, PI_Tukisu, PI_Nissu, PI_Nissu, 0D, PI_KngHsuFl, PO_Kin, PO_ErrMsg)
    End Function

    ''' <summary>売上原価の自動計算（保証日数なし）</summary>
    Public Function AutoCalc_Genka(ByVal PI_DenkuCd As String, ByVal PI_HinSyuBnr As genmHinSyuBnr, ByVal PI_Sur As Decimal, ByVal PI_Gentanka As Decimal, ByVal PI_Tukisu As Decimal,
                                   ByVal PI_Nissu As Decimal, ByRef PO_Genka As Decimal,
                                   Optional ByVal PI_IsKessan As Boolean = False, Optional ByRef PO_ErrMsg As String = "エラー表示する") As Integer
        Return FK22_AutoCalc_Genka(PI_DenkuCd, PI_HinSyuBnr, PI_Sur, PI_Gentanka, PI_Tukisu, PI_Nissu, PI_Nissu, 0D, PO_Genka, PO_ErrMsg)
    End Function

    ''' <summary>期間[自～至]と現場の遊休期間が重なる日数。0:成功 -255:日付不正</summary>
    Public Function FK23_CalcIdleNissu(ByVal PI_KikanFrom As String, ByVal PI_KikanTo As String, ByVal PI_LstIdle As List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan),
                                       ByVal PI_HinSyuBnr As genmHinSyuBnr, ByRef PO_IdleNissu As Decimal, ByRef PO_IdleNobeNissu As Decimal, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim n As Integer = IdleDays(PI_KikanFrom, PI_KikanTo, PI_LstIdle)
        If n < 0 Then PO_ErrMsg = "期間[" & PI_KikanFrom & "～" & PI_KikanTo & "]が日付ではありません。" : Return -255
        PO_IdleNissu = n
        PO_IdleNobeNissu = n
        Return 0
    End Function

    ''' <summary>期間[自～至]に使った分を除いた保証の残日数（遊休有効なら遊休日数は使った日に数えない）。0:成功 -255:日付不正</summary>
    Public Function FK23_CalcHosyoZanNissu(ByVal PI_KaishiYmd As String, ByVal PI_ShuryoYmd As String, ByVal PI_IdleValidKbn As genmIdleValidKbn,
                                           ByVal PI_LstIdle As List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan), ByVal PI_HosyoNissu As Decimal,
                                           ByRef PO_ZanNissu As Decimal, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim fr, [to] As Date
        Dim idle As Integer = If(PI_IdleValidKbn = genmIdleValidKbn.Valid, IdleDays(PI_KaishiYmd, PI_ShuryoYmd, PI_LstIdle), 0)
        If Not ToDate(PI_KaishiYmd, fr) OrElse Not ToDate(PI_ShuryoYmd, [to]) OrElse idle < 0 Then
            PO_ErrMsg = "期間[" & PI_KaishiYmd & "～" & PI_ShuryoYmd & "]が日付ではありません。"
            Return -255
        End If
        PO_ZanNissu = Math.Max(0D, PI_HosyoNissu - Math.Max(0, ([to] - fr).Days + 1 - idle))
        Return 0
    End Function

    Private Function IdleDays(ByVal PI_From As String, ByVal PI_To As String, ByVal PI_LstIdle As List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan)) As Integer
        Dim fr, [to], ifr, ito As Date
        If Not ToDate(PI_From, fr) OrElse Not ToDate(PI_To, [to]) Then Return -1
        Dim n As Integer = 0
        For Each k As CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan In If(PI_LstIdle, New List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan))
            If Not ToDate(k.IDLE_KIKAN_FROM, ifr) Then Continue For
            If Not ToDate(k.IDLE_KIKAN_TO, ito) Then ito = Date.MaxValue.Date
            Dim d As Integer = (If(ito < [to], ito, [to]) - If(ifr > fr, ifr, fr)).Days + 1
            If d > 0 Then n += d
        Next
        Return n
    End Function

    Private Function ToDate(ByVal PI_Ymd As String, ByRef PO_Date As Date) As Boolean
        Return Date.TryParseExact(Replace(Trim(If(PI_Ymd, "")), "/", ""), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, PO_Date)
    End Function
End Module
