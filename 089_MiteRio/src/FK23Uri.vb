''' <summary>売上の共通計算（金額・原価の自動計算、遊休日数、保証残日数）</summary>
Public Module FK23Uri
    Public Enum enmSyoriType
        Normal = 0
    End Enum

    ''' <summary>自動継続の条件</summary>
    Public Structure gtypKeizokuJoken
        ''' <summary>
        ''' The closing date of the run. The customer codes come both as a list, which builds the
        ''' shipment query, and as CSV, which finds the slips to wash out, so the two must name the
        ''' same customers.
        ''' </summary>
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
        ' This only checks that both objects exist; nothing is stored.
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
        ' Unlike AutoCalc_Kin, the slip code is passed unchanged; the day count fills both day
        ' arguments, and 0 goes in as guarantee days.
        Return FK22_AutoCalc_Genka(PI_DenkuCd, PI_HinSyuBnr, PI_Sur, PI_Gentanka, PI_Tukisu, PI_Nissu, PI_Nissu, 0D, PO_Genka, PO_ErrMsg)
    End Function

    ''' <summary>期間[自～至]と現場の遊休期間が重なる日数。0:成功 -255:日付不正</summary>
    Public Function FK23_CalcIdleNissu(ByVal PI_KikanFrom As String, ByVal PI_KikanTo As String, ByVal PI_LstIdle As List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan),
                                       ByVal PI_HinSyuBnr As genmHinSyuBnr, ByRef PO_IdleNissu As Decimal, ByRef PO_IdleNobeNissu As Decimal, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' IdleDays returns -1 only when a period date does not parse.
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
        ' Idle days are subtracted only when idle is valid; otherwise idle is 0, but both dates
        ' are still checked below.
        Dim idle As Integer = If(PI_IdleValidKbn = genmIdleValidKbn.Valid, IdleDays(PI_KaishiYmd, PI_ShuryoYmd, PI_LstIdle), 0)
        If Not ToDate(PI_KaishiYmd, fr) OrElse Not ToDate(PI_ShuryoYmd, [to]) OrElse idle < 0 Then
            PO_ErrMsg = "期間[" & PI_KaishiYmd & "～" & PI_ShuryoYmd & "]が日付ではありません。"
            Return -255
        End If
        ' Used days are the inclusive span minus idle days, at least 0. Example: a 30-day span
        ' with 5 idle days uses 25, so 40 guarantee days leave 15 and 20 leave 0; an end before
        ' the start uses nothing.
        PO_ZanNissu = Math.Max(0D, PI_HosyoNissu - Math.Max(0, ([to] - fr).Days + 1 - idle))
        Return 0
    End Function

    ''' <summary>出荷の売上伝票で締日 PI_SimeYmd の得意先決算分があるか。0:有 15:無 -255:異常</summary>
    Public Function Read_D11_URI_HD_TokskKessan(ByRef PI_SyukkaDataNo As Integer, ByVal PI_SimeYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' Matches headers for the closing date that have TOKSK_KESSAN_FL = 1 and a detail line for
        ' the shipment. Ok means found, Inv means none, and any other code is reported as a read
        ' failure.
        Select Case gcnnMain.ExecuteAdapterPrm("SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @K AND SIME_YMD = @S AND TOKSK_KESSAN_FL = 1 AND DATA_NO IN (SELECT DATA_NO FROM D12_URI_BD WHERE KAISYA_CD = @K AND SYUKKA_DATA_NO = @N)", ds,
                                               "@K", gstrKaiCd, "@S", PI_SimeYmd, "@N", PI_SyukkaDataNo)
            Case Com01Def.Com01Err.Ok : Return 0
            Case Com01Def.Com01Err.Inv : Return Com01Def.Com01Err.Inv
        End Select
        PO_ErrMsg = "売上データの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
        Return -255
    End Function

    ''' <summary>受注明細の行種別 PI_GyoSyuFl の行（基本料など）を読む。無ければ ExistLine = False。0:正常 -255:異常</summary>
    Public Function Read_D07_JYU_BD_SubLine(ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer, ByVal PI_GyoSyuFl As genmGyoSyuFl, ByRef PO_Bd2 As CLS_D11_Uri.gtypUriBd2, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        Select Case gcnnMain.ExecuteAdapterPrm("SELECT TANKA, GENTANKA FROM D07_JYU_BD WHERE KAISYA_CD = @K AND JDATA_NO = @J AND JMEI_SEQ = @M AND GYO_SYU_FL = @G", ds,
                                               "@K", gstrKaiCd, "@J", PI_JDataNo, "@M", PI_JMeiSeq, "@G", CInt(PI_GyoSyuFl))
            Case Com01Def.Com01Err.Ok
                ' If several lines match, only the first row's prices are used.
                PO_Bd2.ExistLine = True : PO_Bd2.TANKA = CDec(ds.Tables(0).Rows(0)("TANKA")) : PO_Bd2.GENTANKA = CDec(ds.Tables(0).Rows(0)("GENTANKA"))
                Return 0
            Case Com01Def.Com01Err.Inv
                PO_Bd2.ExistLine = False
                Return 0
        End Select
        PO_ErrMsg = "受注データの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
        Return -255
    End Function

    ''' <summary>自動継続：選択請求先の出荷中レンタル（品種分類101以上）で締日に未返却の数量を、前回締日の翌日～締日の継続売上伝票（KEIZOKU_FL＝1）にする。
    ''' 一括(101/102)は出荷時に計上済のため単価0。洗替は今回締日の継続伝票を消して作り直す。0:正常 -100/-150:排他 他:異常</summary>
    Public Function AutoKeizokuProc(ByVal PI_Owner As Form, ByVal PI_Joken As gtypKeizokuJoken, ByRef PO_Cnt As Integer, ByRef PO_ErrMsg As String, ByRef PO_WrnMsg As String) As Integer
        PO_Cnt = 0 : PO_ErrMsg = "" : PO_WrnMsg = ""
        ' The date loses spaces and slashes, then goes through Com06_DDto99 and back. simeDD
        ' serves as the slip date and period end, and sime as the stored and compared SIME_YMD.
        Dim simeDD As String = Com06_99toDD(Com06_DDto99(Replace(Trim(PI_Joken.SIME_YMD), "/", "")))
        Dim sime As String = Com06_DDto99(simeDD)
        Dim cls As New CLS_D11_Uri(gcnnMain)
        Dim kazei() As gtypFK14Kazei = Nothing
        Dim tran As Boolean = False
        Try
            If FK14_SetKazeiInfo(kazei, PO_ErrMsg) < 0 Then Return -255
            ' One server time stamps every delete and insert of the run.
            Dim mnt As String = gcnnMain.GetSvrTime(False)
            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Return -255
            ' While tran is True the Finally block rolls back, so any early Return or exception
            ' after this point undoes all the work.
            tran = True
            Dim r As Integer
            ' The wash-out removes this closing date's continuation slips first. The order matters
            ' because the shipment query below skips shipments whose latest sales-slip closing
            ' date has already reached sime.
            If PI_Joken.AraikaeFl Then
                Dim lst As New List(Of CLS_D11_Uri.gtypUriHd)
                cls.m_Joken.Initialize() : cls.m_Joken.SeqskCd = PI_Joken.SEQSK_CD_csv
                r = cls.GetDenpyoLst(lst, PO_ErrMsg, True)
                ' Inv, meaning no slips, is not an error.
                If r <> 0 AndAlso r <> Com01Def.Com01Err.Inv Then Return -255
                For Each h As CLS_D11_Uri.gtypUriHd In lst.Where(Function(x) x.KEIZOKU_FL = 1 AndAlso x.KEIZOKU_INIT_FL = 1 AndAlso x.SIME_YMD = sime)
                    r = cls.DeleteOneDenpyo(h, mnt, False, PO_ErrMsg, False, False)
                    If r <> 0 Then Return r
                Next
            End If
            Dim prm As New List(Of Object) From {"@K", gstrKaiCd, "@YMD", simeDD}
            ' Parameters @S0, @S1 and so on are added in list order, matching the placeholders
            ' generated for the IN clause.
            For i As Integer = 0 To PI_Joken.SEQSK_CD_List.Count - 1 : prm.AddRange({"@S" & i, PI_Joken.SEQSK_CD_List(i)}) : Next
            Dim ds As New DataSet
            ' One row per shipment in a category of 101 or above that started by the closing date.
            ' S_ZAN is the shipped quantity less returns up to that date. LAST_SIME is the latest
            ' closing date of any sales slip linked to the shipment, or '' if there is none. The
            ' order header, its main line (GYO_SYU_FL = 0) and the customer's SEQSK_CD come with
            ' it, sorted by order and line.
            If gcnnMain.ExecuteAdapterPrm("SELECT H.*, S.SYUKKA_DATA_NO AS S_NO, S.JMEI_SEQ AS S_SEQ, S.START_YMD AS S_START, S.DENKU_CD AS S_DENKU, S.HIN_CD AS S_HIN_CD, S.HIN_SYU_CD AS S_HIN_SYU_CD, S.SIRSK_CD AS S_SIRSK_CD, S.TANKA AS S_TANKA, S.GENTANKA AS S_GENTANKA," &
                    " S.SYUKKA_SUR - ISNULL((SELECT SUM(R.HENK_SUR) FROM D13_HENKYAK AS R WHERE R.KAISYA_CD = S.KAISYA_CD AND R.SYUKKA_DATA_NO = S.SYUKKA_DATA_NO AND R.HENK_YMD <= @YMD), 0) AS S_ZAN," &
                    " ISNULL((SELECT MAX(U.SIME_YMD) FROM D12_URI_BD AS UB INNER JOIN D11_URI_HD AS U ON U.KAISYA_CD = UB.KAISYA_CD AND U.DATA_NO = UB.DATA_NO WHERE UB.KAISYA_CD = S.KAISYA_CD AND UB.SYUKKA_DATA_NO = S.SYUKKA_DATA_NO), '') AS LAST_SIME," &
                    " B.LINE_NO AS B_LINE_NO, B.HIN_NM1 AS B_HIN_NM1, B.KIKAKU AS B_KIKAKU, B.TANI_NM AS B_TANI_NM, B.KAZEI_CD AS B_KAZEI_CD, M62.HIN_SYU_BNR AS BNR, M32.SEQSK_CD AS M32_SEQSK_CD, M32.KNG_HSU_FL AS M32_KNG_HSU_FL, M32.TAX_HSU_FL AS M32_TAX_HSU_FL" &
                    " FROM D08_SYUKKA AS S INNER JOIN D06_JYU_HD AS H ON H.KAISYA_CD = S.KAISYA_CD AND H.JDATA_NO = S.JDATA_NO" &
                    " INNER JOIN D07_JYU_BD AS B ON B.KAISYA_CD = S.KAISYA_CD AND B.JDATA_NO = S.JDATA_NO AND B.JMEI_SEQ = S.JMEI_SEQ AND B.GYO_SYU_FL = 0" &
                    " INNER JOIN M32_TOKSK AS M32 ON M32.KAISYA_CD = H.KAISYA_CD AND M32.TOKSK_CD = H.TOKSK_CD INNER JOIN M62_HIN_SYU AS M62 ON M62.KAISYA_CD = S.KAISYA_CD AND M62.HIN_SYU_CD = S.HIN_SYU_CD" &
                    " WHERE S.KAISYA_CD = @K AND S.START_YMD <= @YMD AND M62.HIN_SYU_BNR >= 101 AND M32.SEQSK_CD IN (" & String.Join(", ", PI_Joken.SEQSK_CD_List.Select(Function(c, i) "@S" & i)) & ") ORDER BY S.JDATA_NO, B.LINE_NO",
                    ds, prm.ToArray) < 0 Then PO_ErrMsg = "継続対象の出荷データの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage : Return -255
            ' A row is kept only when units are still out and the shipment has not been billed for
            ' this or a later closing date. Example: 10 shipped and 4 returned gives a line of 6.
            Dim rows = ds.Tables(0).Rows.Cast(Of DataRow).Where(Function(x) CDec(x("S_ZAN")) > 0 AndAlso CStr(x("LAST_SIME")).Trim < sime)
            ' One sales slip is made per order, and its header fields are copied from the group's
            ' first row.
            For Each g In rows.GroupBy(Function(x) CInt(x("JDATA_NO")))
                Dim h0 As DataRow = g.First
                Dim s = Function(c As String) CStr(h0(c)).Trim
                Dim hd As New CLS_D11_Uri.gtypUriHd
                hd.Initialize()
                With hd
                    .DEN_YMD = simeDD : .SIME_YMD = sime : .SIME_YMD_INIT = sime : .START_YMD = s("START_YMD") : .SEQSK_CD = s("M32_SEQSK_CD") : .JDATA_NO = g.Key : .JYU_NO = s("JYU_NO")
                    .TOKSK_CD = s("TOKSK_CD") : .TOKSK_NM1 = s("TOKSK_NM1") : .TOKSK_NM2 = s("TOKSK_NM2") : .GENBA_CD = s("GENBA_CD") : .GENBA_NM1 = s("GENBA_NM1") : .GENBA_NM2 = s("GENBA_NM2")
                    .KENMEI = s("KENMEI") : .POST_NO = s("POST_NO") : .ADR1 = s("ADR1") : .ADR2 = s("ADR2") : .TELNO = s("TELNO") : .TOKSK_TNO = s("TOKSK_TNO") : .GOTANTOU = s("GOTANTOU")
                    .TAN_CD = s("TAN_CD") : .BUKA_CD = s("BUKA_CD") : .JIGYOU_CD = s("JIGYOU_CD") : .TEKI_CD = s("TEKI_CD") : .TEKI_NM = s("TEKI_NM")
                    .SIME_TYPE = CInt(h0("SIME_TYPE")) : .GENKAKE_FL = CInt(h0("GENKAKE_FL")) : .TAX_PROC_FL = CInt(h0("TAX_PROC_FL")) : .M32_KNG_HSU_FL = CInt(h0("M32_KNG_HSU_FL")) : .M32_TAX_HSU_FL = CInt(h0("M32_TAX_HSU_FL"))
                    ' Posted and marked as continuation with both flags, which is what the
                    ' wash-out filter above selects.
                    .KEIJO_FL = genmKeijoFl.Sumi : .KEIZOKU_FL = 1 : .KEIZOKU_INIT_FL = 1
                    ' A failure here ends the whole run, and the Finally block rolls back the
                    ' slips already inserted.
                    If FK01_CalcKessanYmd(.DEN_YMD, .SETL_YMD) <> 0 OrElse FK01_CalcMonSimYmd(.DEN_YMD, .MON_SIMYMD) <> 0 Then PO_ErrMsg = "決算年月日の算出に失敗しました。" : Return -255
                End With
                For Each x As DataRow In g
                    Dim b As New CLS_D11_Uri.gtypUriBd
                    ' Categories 101 and 102 get price and cost 0 below.
                    Dim bnr As Integer = CInt(x("BNR")), last As String = CStr(x("LAST_SIME")).Trim, ikkatu As Boolean = bnr = 101 OrElse bnr = 102
                    Dim tuki As Boolean = bnr = genmHinSyuBnr.Rent_TukigimeOnly OrElse bnr = genmHinSyuBnr.Rent_TukigimeHiwariNew
                    Dim fr, [to] As Date, m As Integer = 0
                    ' The period starts at the shipment start if it was never billed; otherwise it
                    ' starts the day after the last closing date.
                    If Not ToDate(If(last = "", CStr(x("S_START")), Com06_99toDD(last)), fr) OrElse Not ToDate(simeDD, [to]) Then PO_ErrMsg = "継続期間の日付が正しくありません。(出荷データNo[" & x("S_NO") & "])" : Return -255
                    If last <> "" Then fr = fr.AddDays(1)
                    ' Month-based categories count the whole months that fit: m grows while the
                    ' stretch from fr through m+1 months, less one day, still ends by the closing
                    ' date. Example: from the 16th to the 15th three months later gives m = 3 and
                    ' NISSU = 0. Other categories keep m = 0, and NISSU is the full span.
                    Do While tuki AndAlso fr.AddMonths(m + 1).AddDays(-1) <= [to] : m += 1 : Loop
                    b.Initialize()
                    With b
                        ' Lines are numbered 1, 2 and so on, in the order's line order.
                        .MEI_SEQ = hd.Bd.Count + 1 : .LINE_NO = .MEI_SEQ : .KEIZOKU_FL = 1
                        ' The code is "5", then "2" for a cash header or "1" otherwise, then the
                        ' last character of the shipment's slip code; e.g. a non-cash header with
                        ' a code ending in 3 gives "513".
                        .DENKU_CD = "5" & If(hd.GENKAKE_FL = genmGenKakeFl.Cash, "2", "1") & Right(CStr(x("S_DENKU")).Trim, 1)
                        .JDATA_NO = g.Key : .JYU_NO = hd.JYU_NO : .JMEI_SEQ = CInt(x("S_SEQ")) : .JLINE_NO = CInt(x("B_LINE_NO")) : .SYUKKA_DATA_NO = CInt(x("S_NO"))
                        .HIN_CD = CStr(x("S_HIN_CD")).Trim : .HIN_NM1 = CStr(x("B_HIN_NM1")).Trim : .KIKAKU = CStr(x("B_KIKAKU")).Trim : .HIN_SYU_CD = CStr(x("S_HIN_SYU_CD")).Trim : .HIN_SYU_BNR = bnr
                        ' The tax rate for the slip date is looked up in the table loaded before
                        ' the transaction.
                        .TANI_NM = CStr(x("B_TANI_NM")).Trim : .SIRSK_CD = CStr(x("S_SIRSK_CD")).Trim : .KAZEI_CD = CStr(x("B_KAZEI_CD")).Trim : .ZEIRIT = FK14_GetZeirit(kazei, .KAZEI_CD, hd.DEN_YMD)
                        .SUR = CDec(x("S_ZAN")) : .TANKA = If(ikkatu, 0D, CDec(x("S_TANKA"))) : .GENTANKA = If(ikkatu, 0D, CDec(x("S_GENTANKA")))
                        .KIKAN_FROM = fr.ToString("yyyyMMdd") : .KIKAN_TO = simeDD : .TUKISU = m
                        .NISSU = ([to] - fr.AddMonths(m)).Days + 1
                        ' Amount and cost come from the same calculators used for entered lines,
                        ' and the split of KIN into line tax follows the header's tax handling
                        ' flags.
                        AutoCalc_Kin(.DENKU_CD, bnr, .SUR, .TANKA, .TUKISU, .NISSU, hd.M32_KNG_HSU_FL, .KIN, False, "")
                        AutoCalc_Genka(.DENKU_CD, bnr, .SUR, .GENTANKA, .TUKISU, .NISSU, .GENKA, False, "")
                        FK22_AutoCalc_LineZei(.KIN, hd.TAX_PROC_FL, hd.M32_TAX_HSU_FL, .ZEIRIT, .ZEIOFF, .ZEI, "")
                    End With
                    hd.Bd.Add(b)
                Next
                Dim wrn As String = ""
                ' Any non-zero insert result ends the run and rolls back every slip in it.
                r = cls.InsertOneDenpyo(hd, mnt, False, PO_ErrMsg, wrn)
                If r <> 0 Then Return r
                ' Only the last non-empty warning is kept.
                If wrn <> "" Then PO_WrnMsg = wrn
                PO_Cnt += 1
            Next
            ' tran is cleared after Commit so that the Finally block does not roll back.
            gcnnMain.Commit() : tran = False
            Return 0
        Catch ex As Exception
            ' The message names the module and the function; the Finally block still rolls back.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK23Uri" & vbCrLf & "AutoKeizokuProc"
            Return -255
        Finally
            If tran Then gcnnMain.RollBack()
        End Try
    End Function

    ''' <summary>
    ''' For each idle period, adds the days it overlaps the range, with both ends inclusive. An
    ''' unreadable idle start skips the period, and an unreadable end leaves it open. Example: a
    ''' range from the 1st to the 30th with idle from the 25th and no end gives 6.
    ''' </summary>
    Private Function IdleDays(ByVal PI_From As String, ByVal PI_To As String, ByVal PI_LstIdle As List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan)) As Integer
        Dim fr, [to], ifr, ito As Date
        If Not ToDate(PI_From, fr) OrElse Not ToDate(PI_To, [to]) Then Return -1
        Dim n As Integer = 0
        ' A Nothing list counts as empty and gives 0.
        For Each k As CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan In If(PI_LstIdle, New List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan))
            If Not ToDate(k.IDLE_KIKAN_FROM, ifr) Then Continue For
            If Not ToDate(k.IDLE_KIKAN_TO, ito) Then ito = Date.MaxValue.Date
            Dim d As Integer = (If(ito < [to], ito, [to]) - If(ifr > fr, ifr, fr)).Days + 1
            If d > 0 Then n += d
        Next
        Return n
    End Function

    Private Function ToDate(ByVal PI_Ymd As String, ByRef PO_Date As Date) As Boolean
        ' Trims and drops slashes, then requires an exact yyyyMMdd match; Nothing becomes an empty
        ' string and fails.
        Return Date.TryParseExact(Replace(Trim(If(PI_Ymd, "")), "/", ""), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, PO_Date)
    End Function
End Module
