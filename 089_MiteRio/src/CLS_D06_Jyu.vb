''' <summary>受注伝票 (D06_JYU_HD / D07_JYU_BD; a line's basic charge is its D07 row with GYO_SYU_FL 1). DEN_BNR_CD "4".</summary>
Public Class CLS_D06_Jyu
    ''' <summary>
    ''' Slip class code that InsertOneDenpyo passes to FK01_GetSaiban_JyuHtu, so orders draw their
    ''' data and slip numbers from that class's numbering.
    ''' </summary>
    Private Const C_DEN_BNR_CD As String = "4"
    Private Const C_HD_COLS As String = "KAISYA_CD, JDATA_NO, JYU_NO, DEN_YMD, SETL_YMD, MDATA_NO, MIT_NO, START_YMD, HAIT_YMD, HAIT_TIME, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, " &
        "GENBA_CD, GENBA_NM1, GENBA_NM2, POST_NO, ADR1, ADR2, TELNO, GOTANTOU, GOTANTOU_CD, TOKSK_TNO, GENKAKE_FL, TAX_PROC_FL, SIME_TYPE, SIME_YMD_FL, SIME_YMD_FIRST, " &
        "TAN_CD, UNSO_TAN_CD, BUKA_CD, JIGYOU_CD, KENMEI, TEKI_CD, TEKI_NM, MEMO, FILE_PATH, CHECK_FL, DENHA_FL, IMPORT_FL, TOTAL_KIN, LINE_CNT, INPMAN"
    ''' <summary>
    ''' Line columns are used like C_HD_COLS but read back under "B_" aliases. The first four
    ''' (KAISYA_CD, JDATA_NO, JMEI_SEQ, GYO_SYU_FL) form the row key that WriteBd's WHERE matches
    ''' and that SetList(C_BD_COLS, 4) skips. Each entry needs a same-named parameter in BdPrm.
    ''' </summary>
    Private Const C_BD_COLS As String = "KAISYA_CD, JDATA_NO, JMEI_SEQ, GYO_SYU_FL, JYU_NO, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, KAZEI_CD, ZEIRIT, " &
        "SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, GENTANKA, GENKA, HAIT_KBN, HENK_YMD, TUKISU, NISSU, HOSYO_NISSU, IDLE_VALID_FL, SYUKKA_FL, BIKOU, " &
        "SIRSK_CD, CHECK_MK, MDATA_NO, MIT_NO, SET_OYAKO_FL, INPMAN"
    ''' <summary>
    ''' Database object passed to the constructor; every query, lock and transaction here runs on
    ''' it. When PI_CanCommit is False, the caller's own transaction on this object covers these
    ''' statements.
    ''' </summary>
    Private m_Com01 As Com01
    ''' <summary>
    ''' Conditions that MakeSqlRead turns into the WHERE and ORDER BY clauses. Set them before
    ''' calling GetDenpyoLst. GetOneDenpyo overwrites them, so earlier criteria are lost after it
    ''' runs.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Per-row instruction read by WriteBd: Add inserts, Upd updates, Del deletes, and Skip writes
    ''' nothing. Rows read from the database get Skip from Initialize, so they stay untouched unless
    ''' the caller marks them. UpdateMit acts only on lines marked Add.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>GetDenpyoLst's result when the slip exists (15 = none).</summary>
    Public Enum MyResults
        ARI = 0
    End Enum

    ''' <summary>
    ''' A bound of 0 or an empty string is left out of the query, so an initialized value selects
    ''' every order of the company. JyuNo bounds are trimmed and padded to 9 before comparing. A
    ''' non-empty OrderBy replaces the default order.
    ''' </summary>
    Public Structure gtypSearch
        Public JDataNo_Fr, JDataNo_To As Integer
        Public JyuNo_Fr, JyuNo_To, Trk_Ymd_Fr, Trk_Ymd_To, OrderBy As String
        Public Sub Initialize()
            JDataNo_Fr = 0 : JDataNo_To = 0 : JyuNo_Fr = "" : JyuNo_To = "" : Trk_Ymd_Fr = "" : Trk_Ymd_To = "" : OrderBy = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Order header, plus names looked up from masters (the *_RM fields and GOTANTOU_TEL), the
    ''' customer's rounding flags and counter (M32_*), and its lines in Bd. CNTER keeps the counter
    ''' as read; UpdateOneDenpyo and DeleteOneDenpyo check it. CNTER_Mit plays the same role for the
    ''' quotation in InsertOneDenpyo.
    ''' </summary>
    Public Structure gtypJyuHd
        Public KAISYA_CD, JYU_NO, DEN_YMD, SETL_YMD, MIT_NO, START_YMD, HAIT_YMD, HAIT_TIME, TOKSK_CD, TOKSK_NM1, TOKSK_NM2, GENBA_CD, GENBA_NM1, GENBA_NM2,
               POST_NO, ADR1, ADR2, TELNO, GOTANTOU, GOTANTOU_CD, GOTANTOU_TEL, TOKSK_TNO, SIME_YMD_FIRST, TAN_CD, UNSO_TAN_CD, BUKA_CD, JIGYOU_CD, KENMEI, TEKI_CD, TEKI_NM,
               MEMO, FILE_PATH, AzureFilePath, TRK_YMD, MNT_YMD, CHG_YMD, INPMAN, M32_TAN_CD, TOKSK_RM, TAN_RM, UNSO_TAN_RM, JIGYOU_RM, INPMAN_RM As String
        ''' <summary>
        ''' OtherRelayCnt_as_MDATA_NO is the number of other orders that point at the same
        ''' quotation, as counted when the order was read. It is 0 when MDATA_NO is 0.
        ''' </summary>
        Public JDATA_NO, MDATA_NO, SIME_YMD_FL, CHECK_FL, DENHA_FL, IMPORT_FL, CNTER, CNTER_Mit, M32_CNTER, OtherRelayCnt_as_MDATA_NO As Integer
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public SIME_TYPE As genmSimeType
        Public M32_KNG_HSU_FL As genmKngHsuFl
        Public M32_TAX_HSU_FL As genmTaxHsuFl
        Public IsSyukkaAllExist As Boolean
        Public KousinSiji As enmKouSiji
        Public Bd As List(Of gtypJyuBd)
        ''' <summary>
        ''' Sets strings to empty, counters to -1 and creates Bd, because a new structure has
        ''' Nothing strings and no list. GetDenpyoLst adds lines straight into Bd afterwards.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = "" : JYU_NO = "" : DEN_YMD = "" : SETL_YMD = "" : MIT_NO = "" : START_YMD = "" : HAIT_YMD = "" : HAIT_TIME = "" : TOKSK_CD = "" : TOKSK_NM1 = "" : TOKSK_NM2 = ""
            GENBA_CD = "" : GENBA_NM1 = "" : GENBA_NM2 = "" : POST_NO = "" : ADR1 = "" : ADR2 = "" : TELNO = "" : GOTANTOU = "" : GOTANTOU_CD = "" : GOTANTOU_TEL = "" : TOKSK_TNO = "" : SIME_YMD_FIRST = ""
            TAN_CD = "" : UNSO_TAN_CD = "" : BUKA_CD = "" : JIGYOU_CD = "" : KENMEI = "" : TEKI_CD = "" : TEKI_NM = "" : MEMO = "" : FILE_PATH = "" : AzureFilePath = ""
            TRK_YMD = "" : MNT_YMD = "" : CHG_YMD = "" : INPMAN = "" : M32_TAN_CD = "" : TOKSK_RM = "" : TAN_RM = "" : UNSO_TAN_RM = "" : JIGYOU_RM = "" : INPMAN_RM = ""
            JDATA_NO = 0 : MDATA_NO = 0 : SIME_YMD_FL = 0 : CHECK_FL = 0 : DENHA_FL = 0 : IMPORT_FL = 0 : CNTER = -1 : CNTER_Mit = -1 : M32_CNTER = -1 : OtherRelayCnt_as_MDATA_NO = 0
            GENKAKE_FL = genmGenKakeFl.Kake : TAX_PROC_FL = genmTaxProcFl.SeiqSoto : SIME_TYPE = 0 : M32_KNG_HSU_FL = genmKngHsuFl.Down : M32_TAX_HSU_FL = genmTaxHsuFl.Down
            IsSyukkaAllExist = False : KousinSiji = enmKouSiji.Skip : Bd = New List(Of gtypJyuBd)
        End Sub
        ''' <summary>A copy with its own list of lines.</summary>
        Public Function Clone() As gtypJyuHd
            ' Assigning Me copies every field, but Bd would still point at the original list. The
            ' list's elements are structures, so copying them into a new list also lets a line
            ' changed in the clone leave the original's line alone. A Nothing list stays Nothing.
            Dim ret As gtypJyuHd = Me
            ret.Bd = If(Bd Is Nothing, Nothing, New List(Of gtypJyuBd)(Bd))
            Return ret
        End Function
    End Structure

    ''' <summary>
    ''' One line, read from D07_JYU_BD with GYO_SYU_FL 0. It also carries names from masters,
    ''' product-master values (Hin_*) and shipment figures from D08_SYUKKA (SyukkaCnt, SyukkaSur,
    ''' HenkCnt, HenkSur, HENK_YMD_min). SetBdList_DenpyoZei and HdPrm leave DelChk lines out of
    ''' numbering and totals.
    ''' </summary>
    Public Structure gtypJyuBd
        Public DelChk, Hin_TANPIN_FL As Boolean
        ''' <summary>
        ''' When MMEI_SEQ_for_JyuSumiFlUpd is non-zero on a line marked Add, UpdateMit marks that
        ''' quotation line as taken over.
        ''' </summary>
        Public JMEI_SEQ, LINE_NO, ZEIRIT, HOSYO_NISSU, CHECK_MK, MDATA_NO, SET_OYAKO_FL, CNTER, MMEI_SEQ_for_JyuSumiFlUpd, SyukkaCnt, HenkCnt, Hin_HOSYO_NISSU As Integer
        Public DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, KAZEI_CD, TANI_NM, HAIT_KBN, HENK_YMD, BIKOU, SIRSK_CD, MIT_NO, TRK_YMD, MNT_YMD, CHG_YMD, INPMAN,
               DENKU_RM, SOUKO_RM, HIN_SYU_RM, KAZEI_RM, SIRSK_RM, HENK_YMD_min, END_YMD_min, RENT_ZUMI_KIKAN_FROM, RENT_ZUMI_KIKAN_TO,
               Hin_HIN_NM, Hin_JIGYOU_CD, Hin_KAZEI_URICD, Hin_KAZEI_SIRCD As String
        Public SUR, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, GENTANKA, GENKA, TUKISU, NISSU, SyukkaSur, HenkSur, GenTnk_Standard, GenTnk_LastSir, GenTnk_SoukoAvg,
               Hin_HGEN_TNK_NUKI, Hin_HGEN_TNK_NUKI_RENT, Hin_HGEN_TNK_NUKI_HI, Hin_HGEN_TNK_NUKI_TUKI, Hin_HURI_TNK_NUKI_KIHON, Hin_HGEN_TNK_NUKI_KIHON,
               Hin_MESSON_TNK_NUKI, Hin_MESSON_GEN_TNK_NUKI, Hin_TANI_JUR As Decimal
        Public IDLE_VALID_FL, Hin_IDLE_VALID_FL As genmIdleValidKbn
        Public SYUKKA_FL As genmSyukkaFl
        Public HIN_SYU_BNR As genmHinSyuBnr
        Public Hin_JISYA_TASYA_FL As genmJisyaTasyaFl
        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi
        Public Hin_GENKA_HOU As genmGenkaHou
        Public KousinSiji As enmKouSiji
        ''' <summary>
        ''' The GYO_SYU_FL 1 row that shares this line's JMEI_SEQ. WriteBd writes it as a separate
        ''' row, and its own KousinSiji decides what happens to it.
        ''' </summary>
        Public KihonLine As gtypJyuBd2
        ''' <summary>
        ''' Also resets KihonLine, so a reused line variable carries no basic-charge values or
        ''' instruction from an earlier line. CNTER becomes -1 and KousinSiji becomes Skip.
        ''' </summary>
        Public Sub Initialize()
            DelChk = False : Hin_TANPIN_FL = False : JMEI_SEQ = 0 : LINE_NO = 0 : ZEIRIT = 0 : HOSYO_NISSU = 0 : CHECK_MK = 0 : MDATA_NO = 0 : SET_OYAKO_FL = 0
            MMEI_SEQ_for_JyuSumiFlUpd = 0 : SyukkaCnt = 0 : HenkCnt = 0 : Hin_HOSYO_NISSU = 0 : SUR = 0 : TANKA = 0 : KIN = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : GENTANKA = 0
            GENKA = 0 : TUKISU = 0 : NISSU = 0 : SyukkaSur = 0 : HenkSur = 0 : GenTnk_Standard = 0 : GenTnk_LastSir = 0 : GenTnk_SoukoAvg = 0 : Hin_HGEN_TNK_NUKI = 0
            Hin_HGEN_TNK_NUKI_RENT = 0 : Hin_HGEN_TNK_NUKI_HI = 0 : Hin_HGEN_TNK_NUKI_TUKI = 0 : Hin_HURI_TNK_NUKI_KIHON = 0 : Hin_HGEN_TNK_NUKI_KIHON = 0
            Hin_MESSON_TNK_NUKI = 0 : Hin_MESSON_GEN_TNK_NUKI = 0 : Hin_TANI_JUR = 0 : IDLE_VALID_FL = 0 : Hin_IDLE_VALID_FL = 0 : SYUKKA_FL = genmSyukkaFl.Mi
            HIN_SYU_BNR = 0 : Hin_JISYA_TASYA_FL = 0 : Hin_ZAIKO_YOUHI = 0 : Hin_GENKA_HOU = 0
            DENKU_CD = "" : SOUKO_CD = "" : HIN_CD = "" : HIN_NM1 = "" : KIKAKU = "" : HIN_SYU_CD = "" : KAZEI_CD = "" : TANI_NM = "" : HAIT_KBN = "" : HENK_YMD = "" : BIKOU = ""
            SIRSK_CD = "" : MIT_NO = "" : TRK_YMD = "" : MNT_YMD = "" : CHG_YMD = "" : INPMAN = "" : DENKU_RM = "" : SOUKO_RM = "" : HIN_SYU_RM = "" : KAZEI_RM = "" : SIRSK_RM = ""
            HENK_YMD_min = "" : END_YMD_min = "" : RENT_ZUMI_KIKAN_FROM = "" : RENT_ZUMI_KIKAN_TO = "" : Hin_HIN_NM = "" : Hin_JIGYOU_CD = "" : Hin_KAZEI_URICD = "" : Hin_KAZEI_SIRCD = ""
            CNTER = -1 : KousinSiji = enmKouSiji.Skip : KihonLine.Initialize()
        End Sub
    End Structure

    ''' <summary>The basic-charge line (GYO_SYU_FL 1) of a line: its own price, amount and tax.</summary>
    Public Structure gtypJyuBd2
        ''' <summary>
        ''' True only when SetToStructBd2 filled it from a stored row; Initialize leaves it False.
        ''' </summary>
        Public ExistLine As Boolean
        Public KAZEI_CD, KAZEI_RM As String
        Public ZEIRIT, CNTER As Integer
        Public TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, GENTANKA, GENKA As Decimal
        Public KousinSiji As enmKouSiji
        Public Sub Initialize()
            ExistLine = False : KAZEI_CD = "" : KAZEI_RM = "" : ZEIRIT = 0 : CNTER = -1 : TANKA = 0 : KIN = 0 : ZEIOFF = 0 : ZEI = 0 : IKKATUZEI = 0 : GENTANKA = 0 : GENKA = 0
            KousinSiji = enmKouSiji.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' The object is kept by reference, not copied, so a transaction begun on it elsewhere is the
    ''' same one used here. Nothing is rejected at once instead of failing at the first query.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D06_Jyu初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub

    ''' <summary>Reads one order. 0: read, 15: no such order, else error.</summary>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypJyuHd, ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim lst As New List(Of gtypJyuHd)
        ' Clears all criteria, then narrows the range to one data number. With PI_DataNo 0 both
        ' bounds are left out, so every order of the company is read and the one with the lowest
        ' JDATA_NO comes back.
        m_Joken.Initialize()
        m_Joken.JDataNo_Fr = PI_DataNo : m_Joken.JDataNo_To = PI_DataNo
        GetOneDenpyo = GetDenpyoLst(lst, PO_ErrMsg, PI_GetHdOnly)
        ' PO_Struct is assigned only on 0; on "none" or an error it keeps whatever the caller
        ' passed in.
        If GetOneDenpyo = 0 Then PO_Struct = lst(0)
    End Function

    ''' <summary>Reads the orders m_Joken selects. 0 (MyResults.ARI): found, 15: none, else error.</summary>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypJyuHd), ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim ds As New DataSet
        ' -255 is the result of every Exit Function below: a Nothing list, a failed query or an
        ' unknown line flag.
        GetDenpyoLst = -255
        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then PO_ErrMsg = "受注データを設定するリストがNothingです" : Exit Function
            PO_DataList.Clear()
            Dim prm As New List(Of Object)
            ' VB evaluates arguments left to right, so MakeSqlRead fills prm before prm.ToArray is
            ' taken. Reversing them would send the query without its parameters.
            Select Case m_Com01.ExecuteAdapterPrm(MakeSqlRead(PI_GetHdOnly, prm), ds, prm.ToArray)
                Case Com01Err.Ok
                ' Inv from the adapter is returned without setting a message.
                Case Com01Err.Inv : Return Com01Err.Inv
                Case Else : PO_ErrMsg = "受注データの読み込みに失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Exit Function
            End Select
            ' When lines are read, the body is joined with INNER JOIN, so an order with no lines
            ' is also reported as not found.
            If ds.Tables(0).Rows.Count = 0 Then Return Com01Err.Inv
            ' hd lives across loop passes so each row can be compared with the last header's
            ' JDATA_NO.
            Dim hd As New gtypJyuHd, bd As New gtypJyuBd
            For Each dr As DataRow In ds.Tables(0).Rows
                ' A new header starts on the first row and on every change of JDATA_NO, so the
                ' rows of one order must come together. Add stores a copy of hd, but that copy
                ' shares hd's Bd list, so lines added to hd.Bd below also show in the stored
                ' header.
                If PO_DataList.Count = 0 OrElse CInt(dr("JDATA_NO")) <> hd.JDATA_NO Then
                    SetToStructHd(dr, hd)
                    PO_DataList.Add(hd)
                End If
                If PI_GetHdOnly Then Continue For
                ' A basic-charge row attaches to the last line only when the JMEI_SEQ matches. The
                ' default order (LINE_NO, JMEI_SEQ, GYO_SYU_FL) puts the 0 row first, so a
                ' basic-charge row with no line before it falls through to the error branch.
                If CInt(dr("B_GYO_SYU_FL")) = genmGyoSyuFl.KihonLine AndAlso hd.Bd.Count > 0 AndAlso hd.Bd(hd.Bd.Count - 1).JMEI_SEQ = CInt(dr("B_JMEI_SEQ")) Then
                    ' The list indexer returns a copy of the structure, so the line is taken out,
                    ' filled and stored back. Passing hd.Bd(...).KihonLine ByRef directly would
                    ' fill only a temporary copy.
                    bd = hd.Bd(hd.Bd.Count - 1)
                    SetToStructBd2(dr, bd.KihonLine)
                    hd.Bd(hd.Bd.Count - 1) = bd
                ElseIf CInt(dr("B_GYO_SYU_FL")) = genmGyoSyuFl.NormalLine Then
                    ' SetToStructBd initializes bd first, so nothing from the previous line
                    ' carries over.
                    SetToStructBd(dr, bd)
                    hd.Bd.Add(bd)
                Else
                    ' Any other flag stops the read with -255, and PO_DataList keeps the orders
                    ' read so far.
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & "行種類フラグが不正なレコードが存在しています。" & vbCrLf &
                                "（受注データボディ　受注データNo[" & hd.JDATA_NO & "]　受注明細SEQ[" & CInt(dr("B_JMEI_SEQ")) & "]）"
                    Exit Function
                End If
            Next
            Return 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class and
            ' method name after the exception text.
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every path out, including the early Exit and Return
            ' statements inside Try.
            ds.Dispose()
        End Try
    End Function

    Private Function MakeSqlRead(ByVal PI_GetHdOnly As Boolean, ByVal PO_Prm As List(Of Object)) As String
        Dim sb As New System.Text.StringBuilder
        ' Prefixes each header column, for example "KAISYA_CD, JDATA_NO" becomes "H.KAISYA_CD,
        ' H.JDATA_NO". The plain column names are kept, and SetToStructHd reads them back by those
        ' names.
        sb.AppendLine("SELECT H." & C_HD_COLS.Replace(", ", ", H.") & ", H.CNTER, H.TRK_YMD, H.MNT_YMD, H.CHG_YMD, ")
        ' ISNULL supplies '', 0 or -1 when a LEFT JOIN finds no master row, because the CStr and
        ' CInt casts in SetToStructHd throw on DBNull. An M32_CNTER of -1 thus means no customer
        ' row was found.
        sb.AppendLine(" ISNULL(M32.TOKSK_RM, '') AS M32_TOKSK_RM, ISNULL(M32.EIG_TNT_CD, '') AS M32_TAN_CD, ISNULL(M32.KNG_HSU_FL, 0) AS M32_KNG_HSU_FL, ")
        sb.AppendLine(" ISNULL(M32.TAX_HSU_FL, 0) AS M32_TAX_HSU_FL, ISNULL(M32.CNTER, -1) AS M32_CNTER, ISNULL(M29.TAN_RM, '') AS TAN_RM, ISNULL(M29_UNSO.TAN_RM, '') AS UNSO_TAN_RM, ")
        sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM, ISNULL(M20.JIGYOU_RM, '') AS JIGYOU_RM, ISNULL(M81.TEL, '') AS GOTANTOU_TEL, ")
        ' Counts the other orders that share this order's quotation. The H.MDATA_NO <> 0 term
        ' makes the count 0 for orders not made from one. DeleteOneDenpyo uses this count to
        ' decide whether to clear the quotation's relay flag.
        sb.AppendLine(" (SELECT COUNT(*) FROM D06_JYU_HD AS X WHERE X.KAISYA_CD = H.KAISYA_CD AND X.MDATA_NO = H.MDATA_NO AND H.MDATA_NO <> 0 AND X.JDATA_NO <> H.JDATA_NO) AS OtherRelayCnt ")
        If Not PI_GetHdOnly Then
            ' Each body column, plus CNTER and the three dates, is read as "B.col AS B_col", for
            ' example "B.JMEI_SEQ AS B_JMEI_SEQ", so names such as KAISYA_CD and CNTER do not
            ' clash with the header's.
            sb.AppendLine(", " & String.Join(", ", (C_BD_COLS & ", CNTER, TRK_YMD, MNT_YMD, CHG_YMD").Split({", "}, StringSplitOptions.None).Select(Function(c) "B." & c & " AS B_" & c)) & ", ")
            sb.AppendLine(" ISNULL(C06.DENKU_RM, '') AS B_DENKU_RM, ISNULL(M50.SOUKO_RM, '') AS B_SOUKO_RM, ISNULL(M62.HIN_SYU_RM, '') AS B_HIN_SYU_RM, ISNULL(M62.HIN_SYU_BNR, 0) AS B_HIN_SYU_BNR, ")
            sb.AppendLine(" ISNULL(M01.KAZEI_RM, '') AS B_KAZEI_RM, ISNULL(M42.SIRSK_RM, '') AS B_SIRSK_RM, ISNULL(M52.HIN_NM, '') AS B_Hin_HIN_NM, ISNULL(M52.JIGYOU_CD, '') AS B_Hin_JIGYOU_CD, ")
            sb.AppendLine(" ISNULL(M52.KAZEI_URICD, '') AS B_Hin_KAZEI_URICD, ISNULL(M52.KAZEI_SIRCD, '') AS B_Hin_KAZEI_SIRCD, ISNULL(M52.JISYA_TASYA_FL, 0) AS B_Hin_JISYA_TASYA_FL, ")
            sb.AppendLine(" ISNULL(M52.HOSYO_NISSU, 0) AS B_Hin_HOSYO_NISSU, ISNULL(M52.IDLE_VALID_FL, 0) AS B_Hin_IDLE_VALID_FL, ISNULL(M52.HGEN_TNK_NUKI, 0) AS B_Hin_HGEN_TNK_NUKI, ")
            sb.AppendLine(" ISNULL(M52.HGEN_TNK_NUKI_RENT, 0) AS B_Hin_HGEN_TNK_NUKI_RENT, ISNULL(M52.HGEN_TNK_NUKI_HI, 0) AS B_Hin_HGEN_TNK_NUKI_HI, ISNULL(M52.HGEN_TNK_NUKI_TUKI, 0) AS B_Hin_HGEN_TNK_NUKI_TUKI, ")
            sb.AppendLine(" ISNULL(M52.HURI_TNK_NUKI_KIHON, 0) AS B_Hin_HURI_TNK_NUKI_KIHON, ISNULL(M52.HGEN_TNK_NUKI_KIHON, 0) AS B_Hin_HGEN_TNK_NUKI_KIHON, ")
            sb.AppendLine(" ISNULL(M52.MESSON_TNK_NUKI, 0) AS B_Hin_MESSON_TNK_NUKI, ISNULL(M52.MESSON_GEN_TNK_NUKI, 0) AS B_Hin_MESSON_GEN_TNK_NUKI, ISNULL(M52.TANI_JUR, 0) AS B_Hin_TANI_JUR, ")
            sb.AppendLine(" ISNULL(M52.ZAIKO_YOUHI, 0) AS B_Hin_ZAIKO_YOUHI, ISNULL(M52.GENKA_HOU, 0) AS B_Hin_GENKA_HOU, ISNULL(M52.TANPIN_FL, 0) AS B_Hin_TANPIN_FL, ")
            ' Per-line shipment figures from D08_SYUKKA: number of rows, total shipped quantity,
            ' number and total of returned rows (HEN_SUMI_FL <> 0, HEN_SUMI_SUR), and the earliest
            ' return date among returned rows, or '' when there are none.
            sb.AppendLine(" (SELECT COUNT(*) FROM D08_SYUKKA AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.JDATA_NO = B.JDATA_NO AND S.JMEI_SEQ = B.JMEI_SEQ) AS B_SyukkaCnt, ")
            sb.AppendLine(" (SELECT ISNULL(SUM(S.SYUKKA_SUR), 0) FROM D08_SYUKKA AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.JDATA_NO = B.JDATA_NO AND S.JMEI_SEQ = B.JMEI_SEQ) AS B_SyukkaSur, ")
            sb.AppendLine(" (SELECT COUNT(*) FROM D08_SYUKKA AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.JDATA_NO = B.JDATA_NO AND S.JMEI_SEQ = B.JMEI_SEQ AND S.HEN_SUMI_FL <> 0) AS B_HenkCnt, ")
            sb.AppendLine(" (SELECT ISNULL(SUM(S.HEN_SUMI_SUR), 0) FROM D08_SYUKKA AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.JDATA_NO = B.JDATA_NO AND S.JMEI_SEQ = B.JMEI_SEQ) AS B_HenkSur, ")
            sb.AppendLine(" (SELECT ISNULL(MIN(S.HEN_SUMI_YMD), '') FROM D08_SYUKKA AS S WHERE S.KAISYA_CD = B.KAISYA_CD AND S.JDATA_NO = B.JDATA_NO AND S.JMEI_SEQ = B.JMEI_SEQ AND S.HEN_SUMI_FL <> 0) AS B_HENK_YMD_min ")
        End If
        sb.AppendLine("FROM D06_JYU_HD AS H ")
        If Not PI_GetHdOnly Then
            ' The INNER JOIN gives one result row per body row, so a header repeats once per row,
            ' twice for a line that has a basic-charge row.
            sb.AppendLine(" INNER JOIN D07_JYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO ")
            sb.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON C06.KAISYA_CD = B.KAISYA_CD AND C06.DENKU_CD = B.DENKU_CD ")
            sb.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON M50.KAISYA_CD = B.KAISYA_CD AND M50.SOUKO_CD = B.SOUKO_CD ")
            sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON M62.KAISYA_CD = B.KAISYA_CD AND M62.HIN_SYU_CD = B.HIN_SYU_CD ")
            sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01 ON M01.KAZEI = B.KAZEI_CD ")
            sb.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON M42.KAISYA_CD = B.KAISYA_CD AND M42.SIRSK_CD = B.SIRSK_CD ")
            sb.AppendLine(" LEFT JOIN M52_HIN AS M52 ON M52.KAISYA_CD = B.KAISYA_CD AND M52.HIN_CD = B.HIN_CD ")
        End If
        ' Header masters are joined in both modes, so header-only reads still fill the names, the
        ' customer counter and OtherRelayCnt.
        sb.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON M32.KAISYA_CD = H.KAISYA_CD AND M32.TOKSK_CD = H.TOKSK_CD ")
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON M29.KAISYA_CD = H.KAISYA_CD AND M29.TAN_CD = H.TAN_CD ")
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_UNSO ON M29_UNSO.KAISYA_CD = H.KAISYA_CD AND M29_UNSO.TAN_CD = H.UNSO_TAN_CD ")
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON M29_INP.KAISYA_CD = H.KAISYA_CD AND M29_INP.TAN_CD = H.INPMAN ")
        sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON M20.KAISYA_CD = H.KAISYA_CD AND M20.JIGYOU_CD = H.JIGYOU_CD ")
        sb.AppendLine(" LEFT JOIN M81_GOTANTOU AS M81 ON M81.KAISYA_CD = H.KAISYA_CD AND M81.TOKSK_CD = H.TOKSK_CD AND M81.GOTANTOU_CD = H.GOTANTOU_CD ")
        ' The company always comes from gstrKaiCd, never from m_Joken, so only that company's
        ' orders are read.
        sb.Append("WHERE H.KAISYA_CD = @KAISYA_CD ")
        ' Parameters are kept as flat name, value pairs, the form ExecuteAdapterPrm and RunSqlPrm
        ' take throughout this class.
        PO_Prm.AddRange({"@KAISYA_CD", gstrKaiCd})
        With m_Joken
            If .JDataNo_Fr <> 0 Then sb.Append("AND H.JDATA_NO >= @JDATA_FR ") : PO_Prm.AddRange({"@JDATA_FR", .JDataNo_Fr})
            If .JDataNo_To <> 0 Then sb.Append("AND H.JDATA_NO <= @JDATA_TO ") : PO_Prm.AddRange({"@JDATA_TO", .JDataNo_To})
            ' HdPrm stores slip numbers padded left to 9, so the bounds get the same padding and
            ' compare as strings in numeric order. For example, "123" becomes "      123" and
            ' sorts before "     1000".
            If .JyuNo_Fr <> "" Then sb.Append("AND H.JYU_NO >= @JYU_FR ") : PO_Prm.AddRange({"@JYU_FR", .JyuNo_Fr.Trim.PadLeft(9)})
            If .JyuNo_To <> "" Then sb.Append("AND H.JYU_NO <= @JYU_TO ") : PO_Prm.AddRange({"@JYU_TO", .JyuNo_To.Trim.PadLeft(9)})
            ' TRK_YMD is compared with the bound exactly as given, with no conversion.
            If .Trk_Ymd_Fr <> "" Then sb.Append("AND H.TRK_YMD >= @TRK_FR ") : PO_Prm.AddRange({"@TRK_FR", .Trk_Ymd_Fr})
            If .Trk_Ymd_To <> "" Then sb.Append("AND H.TRK_YMD <= @TRK_TO ") : PO_Prm.AddRange({"@TRK_TO", .Trk_Ymd_To})
            sb.AppendLine()
            ' A custom OrderBy replaces the default. For line reads it must still keep each
            ' order's rows together and put a line's GYO_SYU_FL 0 row before its 1 row; otherwise
            ' GetDenpyoLst splits headers or rejects rows.
            sb.Append("ORDER BY " & If(.OrderBy <> "", .OrderBy, "H.JDATA_NO" & If(PI_GetHdOnly, "", ", B.LINE_NO, B.JMEI_SEQ, B.GYO_SYU_FL")))
        End With
        Return sb.ToString
    End Function

    Private Shared Function Ymd(ByVal PI_Val As Object) As String
        ' Converts the stored value with CDate and writes it as "yyyy/MM/dd HH:mm:ss" in the
        ' invariant culture, so the text does not depend on the machine's regional settings. A
        ' DBNull value would throw.
        Return CDate(PI_Val).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
    End Function

    Private Sub SetToStructHd(ByVal dr As DataRow, ByRef hd As gtypJyuHd)
        ' Initializing first sets fields not read here, such as CNTER_Mit and KousinSiji, to their
        ' defaults. It also gives this header a new empty Bd.
        hd.Initialize()
        hd.KAISYA_CD = CStr(dr("KAISYA_CD")).Trim : hd.JDATA_NO = CInt(dr("JDATA_NO")) : hd.JYU_NO = CStr(dr("JYU_NO")).Trim : hd.DEN_YMD = CStr(dr("DEN_YMD")).Trim
        hd.SETL_YMD = CStr(dr("SETL_YMD")).Trim : hd.MDATA_NO = CInt(dr("MDATA_NO")) : hd.MIT_NO = CStr(dr("MIT_NO")).Trim : hd.START_YMD = CStr(dr("START_YMD")).Trim
        hd.HAIT_YMD = CStr(dr("HAIT_YMD")).Trim : hd.HAIT_TIME = CStr(dr("HAIT_TIME")).Trim : hd.TOKSK_CD = CStr(dr("TOKSK_CD")).Trim : hd.TOKSK_NM1 = CStr(dr("TOKSK_NM1")).Trim
        hd.TOKSK_NM2 = CStr(dr("TOKSK_NM2")).Trim : hd.GENBA_CD = CStr(dr("GENBA_CD")).Trim : hd.GENBA_NM1 = CStr(dr("GENBA_NM1")).Trim : hd.GENBA_NM2 = CStr(dr("GENBA_NM2")).Trim
        hd.POST_NO = CStr(dr("POST_NO")).Trim : hd.ADR1 = CStr(dr("ADR1")).Trim : hd.ADR2 = CStr(dr("ADR2")).Trim : hd.TELNO = CStr(dr("TELNO")).Trim
        hd.GOTANTOU = CStr(dr("GOTANTOU")).Trim : hd.GOTANTOU_CD = CStr(dr("GOTANTOU_CD")).Trim : hd.TOKSK_TNO = CStr(dr("TOKSK_TNO")).Trim : hd.GENKAKE_FL = CInt(dr("GENKAKE_FL")) : hd.TAX_PROC_FL = CInt(dr("TAX_PROC_FL"))
        hd.SIME_TYPE = CInt(dr("SIME_TYPE")) : hd.SIME_YMD_FL = CInt(dr("SIME_YMD_FL")) : hd.SIME_YMD_FIRST = CStr(dr("SIME_YMD_FIRST")).Trim : hd.TAN_CD = CStr(dr("TAN_CD")).Trim
        hd.UNSO_TAN_CD = CStr(dr("UNSO_TAN_CD")).Trim : hd.BUKA_CD = CStr(dr("BUKA_CD")).Trim : hd.JIGYOU_CD = CStr(dr("JIGYOU_CD")).Trim : hd.KENMEI = CStr(dr("KENMEI")).Trim
        hd.TEKI_CD = CStr(dr("TEKI_CD")).Trim : hd.TEKI_NM = CStr(dr("TEKI_NM")).Trim : hd.MEMO = CStr(dr("MEMO")).Trim : hd.FILE_PATH = CStr(dr("FILE_PATH")).Trim
        hd.CHECK_FL = CInt(dr("CHECK_FL")) : hd.DENHA_FL = CInt(dr("DENHA_FL")) : hd.IMPORT_FL = CInt(dr("IMPORT_FL")) : hd.INPMAN = CStr(dr("INPMAN")).Trim
        hd.CNTER = CInt(dr("CNTER")) : hd.TRK_YMD = Ymd(dr("TRK_YMD")) : hd.MNT_YMD = Ymd(dr("MNT_YMD")) : hd.CHG_YMD = Ymd(dr("CHG_YMD"))
        hd.TOKSK_RM = CStr(dr("M32_TOKSK_RM")).Trim : hd.M32_TAN_CD = CStr(dr("M32_TAN_CD")).Trim : hd.M32_KNG_HSU_FL = CInt(dr("M32_KNG_HSU_FL"))
        hd.M32_TAX_HSU_FL = CInt(dr("M32_TAX_HSU_FL")) : hd.M32_CNTER = CInt(dr("M32_CNTER")) : hd.TAN_RM = CStr(dr("TAN_RM")).Trim : hd.UNSO_TAN_RM = CStr(dr("UNSO_TAN_RM")).Trim
        hd.INPMAN_RM = CStr(dr("INPMAN_RM")).Trim : hd.JIGYOU_RM = CStr(dr("JIGYOU_RM")).Trim : hd.GOTANTOU_TEL = CStr(dr("GOTANTOU_TEL")).Trim
        hd.OtherRelayCnt_as_MDATA_NO = CInt(dr("OtherRelayCnt"))
    End Sub

    Private Sub SetToStructBd(ByVal dr As DataRow, ByRef bd As gtypJyuBd)
        ' Initializing first leaves MMEI_SEQ_for_JyuSumiFlUpd at 0, KousinSiji at Skip and
        ' KihonLine empty for every line read.
        bd.Initialize()
        bd.JMEI_SEQ = CInt(dr("B_JMEI_SEQ")) : bd.LINE_NO = CInt(dr("B_LINE_NO")) : bd.DENKU_CD = CStr(dr("B_DENKU_CD")).Trim : bd.SOUKO_CD = CStr(dr("B_SOUKO_CD")).Trim
        bd.HIN_CD = CStr(dr("B_HIN_CD")).Trim : bd.HIN_NM1 = CStr(dr("B_HIN_NM1")).Trim : bd.KIKAKU = CStr(dr("B_KIKAKU")).Trim : bd.HIN_SYU_CD = CStr(dr("B_HIN_SYU_CD")).Trim
        bd.KAZEI_CD = CStr(dr("B_KAZEI_CD")).Trim : bd.ZEIRIT = CInt(dr("B_ZEIRIT")) : bd.SUR = CDec(dr("B_SUR")) : bd.TANI_NM = CStr(dr("B_TANI_NM")).Trim : bd.TANKA = CDec(dr("B_TANKA"))
        bd.KIN = CDec(dr("B_KIN")) : bd.ZEIOFF = CDec(dr("B_ZEIOFF")) : bd.ZEI = CDec(dr("B_ZEI")) : bd.IKKATUZEI = CDec(dr("B_IKKATUZEI")) : bd.GENTANKA = CDec(dr("B_GENTANKA"))
        bd.GENKA = CDec(dr("B_GENKA")) : bd.HAIT_KBN = CStr(dr("B_HAIT_KBN")).Trim : bd.HENK_YMD = CStr(dr("B_HENK_YMD")).Trim : bd.TUKISU = CDec(dr("B_TUKISU")) : bd.NISSU = CDec(dr("B_NISSU"))
        bd.HOSYO_NISSU = CInt(dr("B_HOSYO_NISSU")) : bd.IDLE_VALID_FL = CInt(dr("B_IDLE_VALID_FL")) : bd.SYUKKA_FL = CInt(dr("B_SYUKKA_FL")) : bd.BIKOU = CStr(dr("B_BIKOU")).Trim
        bd.SIRSK_CD = CStr(dr("B_SIRSK_CD")).Trim : bd.CHECK_MK = CInt(dr("B_CHECK_MK")) : bd.MDATA_NO = CInt(dr("B_MDATA_NO")) : bd.MIT_NO = CStr(dr("B_MIT_NO")).Trim
        bd.SET_OYAKO_FL = CInt(dr("B_SET_OYAKO_FL")) : bd.INPMAN = CStr(dr("B_INPMAN")).Trim : bd.CNTER = CInt(dr("B_CNTER"))
        bd.TRK_YMD = Ymd(dr("B_TRK_YMD")) : bd.MNT_YMD = Ymd(dr("B_MNT_YMD")) : bd.CHG_YMD = Ymd(dr("B_CHG_YMD"))
        bd.DENKU_RM = CStr(dr("B_DENKU_RM")).Trim : bd.SOUKO_RM = CStr(dr("B_SOUKO_RM")).Trim : bd.HIN_SYU_RM = CStr(dr("B_HIN_SYU_RM")).Trim : bd.HIN_SYU_BNR = CInt(dr("B_HIN_SYU_BNR"))
        bd.KAZEI_RM = CStr(dr("B_KAZEI_RM")).Trim : bd.SIRSK_RM = CStr(dr("B_SIRSK_RM")).Trim : bd.Hin_HIN_NM = CStr(dr("B_Hin_HIN_NM")).Trim : bd.Hin_JIGYOU_CD = CStr(dr("B_Hin_JIGYOU_CD")).Trim
        bd.Hin_KAZEI_URICD = CStr(dr("B_Hin_KAZEI_URICD")).Trim : bd.Hin_KAZEI_SIRCD = CStr(dr("B_Hin_KAZEI_SIRCD")).Trim : bd.Hin_JISYA_TASYA_FL = CInt(dr("B_Hin_JISYA_TASYA_FL"))
        bd.Hin_HOSYO_NISSU = CInt(dr("B_Hin_HOSYO_NISSU")) : bd.Hin_IDLE_VALID_FL = CInt(dr("B_Hin_IDLE_VALID_FL")) : bd.Hin_HGEN_TNK_NUKI = CDec(dr("B_Hin_HGEN_TNK_NUKI"))
        bd.Hin_HGEN_TNK_NUKI_RENT = CDec(dr("B_Hin_HGEN_TNK_NUKI_RENT")) : bd.Hin_HGEN_TNK_NUKI_HI = CDec(dr("B_Hin_HGEN_TNK_NUKI_HI")) : bd.Hin_HGEN_TNK_NUKI_TUKI = CDec(dr("B_Hin_HGEN_TNK_NUKI_TUKI"))
        bd.Hin_HURI_TNK_NUKI_KIHON = CDec(dr("B_Hin_HURI_TNK_NUKI_KIHON")) : bd.Hin_HGEN_TNK_NUKI_KIHON = CDec(dr("B_Hin_HGEN_TNK_NUKI_KIHON"))
        bd.Hin_MESSON_TNK_NUKI = CDec(dr("B_Hin_MESSON_TNK_NUKI")) : bd.Hin_MESSON_GEN_TNK_NUKI = CDec(dr("B_Hin_MESSON_GEN_TNK_NUKI")) : bd.Hin_TANI_JUR = CDec(dr("B_Hin_TANI_JUR"))
        ' Hin_TANPIN_FL is True only for a stored 1; any other value gives False.
        bd.Hin_ZAIKO_YOUHI = CInt(dr("B_Hin_ZAIKO_YOUHI")) : bd.Hin_GENKA_HOU = CInt(dr("B_Hin_GENKA_HOU")) : bd.Hin_TANPIN_FL = (CInt(dr("B_Hin_TANPIN_FL")) = 1)
        bd.SyukkaCnt = CInt(dr("B_SyukkaCnt")) : bd.SyukkaSur = CDec(dr("B_SyukkaSur")) : bd.HenkCnt = CInt(dr("B_HenkCnt")) : bd.HenkSur = CDec(dr("B_HenkSur"))
        bd.HENK_YMD_min = CStr(dr("B_HENK_YMD_min")).Trim
    End Sub

    Private Sub SetToStructBd2(ByVal dr As DataRow, ByRef bd2 As gtypJyuBd2)
        ' Only the tax, price and cost figures and CNTER are kept from the basic-charge row. When
        ' writing, WriteBd rebuilds the rest of that row from its line.
        bd2.Initialize()
        bd2.ExistLine = True : bd2.KAZEI_CD = CStr(dr("B_KAZEI_CD")).Trim : bd2.KAZEI_RM = CStr(dr("B_KAZEI_RM")).Trim : bd2.ZEIRIT = CInt(dr("B_ZEIRIT"))
        bd2.TANKA = CDec(dr("B_TANKA")) : bd2.KIN = CDec(dr("B_KIN")) : bd2.ZEIOFF = CDec(dr("B_ZEIOFF")) : bd2.ZEI = CDec(dr("B_ZEI")) : bd2.IKKATUZEI = CDec(dr("B_IKKATUZEI"))
        bd2.GENTANKA = CDec(dr("B_GENTANKA")) : bd2.GENKA = CDec(dr("B_GENKA")) : bd2.CNTER = CInt(dr("B_CNTER"))
    End Sub

    ''' <summary>Numbers the order (DATA_NO; JYU_NO unless it is typed in), inserts its header and lines, marks the quotation it came from, writes history.</summary>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypJyuHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' True only while a transaction begun here is open. Finally rolls it back on every early
        ' exit or exception, and a successful Commit clears the flag.
        Dim bRollBack As Boolean = False
        InsertOneDenpyo = -255
        Try
            PO_ErrMsg = "" : PO_SaiWrnMsg = ""
            ' The date check comes before any transaction, so an out-of-range date costs no
            ' database work.
            If Not InpYmdOk(PI_HdStruct.DEN_YMD, PO_ErrMsg) Then Exit Function
            ' When PI_CanCommit is False, this method neither begins, commits nor rolls back; the
            ' caller's transaction on m_Com01 decides.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Function
                bRollBack = True
            End If
            Dim sai As FKDef.typSaiban
            ' Draws the next data number and slip number for this class and slip date. It also
            ' returns the numbering method and the range limits used for the warning below.
            If FK01_GetSaiban_JyuHtu(True, C_DEN_BNR_CD, True, True, PI_HdStruct.DEN_YMD, sai.SAIBANHOU, sai.DATA_NO, sai.DEN_NO, PO_ErrMsg, sai.MIN_NO, sai.MAX_NO) <> 0 Then Exit Function
            ' These values are written back through ByRef, so the caller's header holds the new
            ' numbers after return, even when a later step fails and rolls back.
            PI_HdStruct.JDATA_NO = sai.DATA_NO
            ' A typed-in slip number is kept only when the numbering method is manual input; any
            ' other method overwrites JYU_NO.
            If sai.SAIBANHOU <> genmSaibanHou.Nyuryoku Then PI_HdStruct.JYU_NO = CStr(sai.DEN_NO)
            ' On insert, TRK_YMD, MNT_YMD and CHG_YMD are all set to PI_MntYmd and CNTER starts at
            ' 0.
            If Not Run("INSERT INTO D06_JYU_HD (" & C_HD_COLS & ", TRK_YMD, MNT_YMD, CHG_YMD, CNTER) VALUES (@" & C_HD_COLS.Replace(", ", ", @") & ", @MNT_YMD, @MNT_YMD, @MNT_YMD, 0)",
                       "受注データヘッダの追加", PO_ErrMsg, HdPrm(PI_HdStruct, PI_MntYmd)) Then Exit Function
            ' Lines are written according to their KousinSiji, so the lines of a new order must be
            ' marked Add to be inserted.
            If WriteBd(PI_HdStruct, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Function
            If PI_HdStruct.MDATA_NO <> 0 Then
                ' Locks the quotation header and checks CNTER_Mit. -100 and -150 are passed
                ' through unchanged; any other failure becomes -255.
                Dim iRetc As Integer = New CLS_D01_Mit(m_Com01).Lock_D01_MIT_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.MDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER_Mit)
                If iRetc <> 0 Then InsertOneDenpyo = If(iRetc = -100 OrElse iRetc = -150, iRetc, -255) : Exit Function
                If Not UpdateMit(PI_HdStruct, genmJyuRelayFl.Ari, PO_ErrMsg) Then Exit Function
            End If
            ' History is copied from the rows just written, so this call must follow the inserts.
            If WriteLog(PI_HdStruct, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Function
            If PI_CanCommit Then m_Com01.Commit() : bRollBack = False
            ' The result is still 0 here. A warning is added when fewer than 50,000,000 data
            ' numbers remain: MAX_NO 100,000,000 with DATA_NO 60,000,000 leaves 40,000,000, which
            ' the message shows. MAX_NO 0 gives no warning.
            If sai.MAX_NO <> 0 AndAlso sai.MAX_NO - sai.DATA_NO < 50000000 Then
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf & "伝票分類＝受注のデータNoが、" & vbCrLf & "あと " & Format(sai.MAX_NO - sai.DATA_NO, "#,##0") &
                               " 件で採番範囲の上限に達します。" & vbCrLf & vbCrLf & "システム担当者に連絡して下さい。"
            End If
            Return 0
        Catch ex As Exception
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        Finally
            If bRollBack Then m_Com01.RollBack()
        End Try
    End Function

    ''' <summary>Locks the order on its CNTER (-100: changed by another, -150: deleted), updates the header and adds, updates or deletes each line as its KousinSiji says.</summary>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypJyuHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim bRollBack As Boolean = False
        UpdateOneDenpyo = -255
        Try
            PO_ErrMsg = ""
            If Not InpYmdOk(PI_HdStruct.DEN_YMD, PO_ErrMsg) Then Exit Function
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Function
                bRollBack = True
            End If
            ' Locks the header and compares its CNTER with the value read with the order. An order
            ' changed since it was read gives -100; an order deleted meanwhile gives -150.
            Dim iRetc As Integer = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If iRetc <> 0 Then UpdateOneDenpyo = If(iRetc = -100 OrElse iRetc = -150, iRetc, -255) : Exit Function
            ' KAISYA_CD and JDATA_NO stay out of the SET list because they are the key, and
            ' TRK_YMD is not touched. CNTER + 1 makes any copy read earlier fail its lock check.
            ' This includes PI_HdStruct itself, whose CNTER is not advanced here, so reread the
            ' order before updating it again.
            If Not Run("UPDATE D06_JYU_HD SET " & SetList(C_HD_COLS, 2) & ", MNT_YMD = @MNT_YMD, CHG_YMD = @MNT_YMD, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO",
                       "受注データヘッダの更新", PO_ErrMsg, HdPrm(PI_HdStruct, PI_MntYmd)) Then Exit Function
            If WriteBd(PI_HdStruct, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Function
            ' Sets the quotation's relay flag again and marks the quotation lines taken over by
            ' newly added lines.
            If PI_HdStruct.MDATA_NO <> 0 AndAlso Not UpdateMit(PI_HdStruct, genmJyuRelayFl.Ari, PO_ErrMsg) Then Exit Function
            If WriteLog(PI_HdStruct, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Function
            If PI_CanCommit Then m_Com01.Commit() : bRollBack = False
            Return 0
        Catch ex As Exception
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        Finally
            If bRollBack Then m_Com01.RollBack()
        End Try
    End Function

    ''' <summary>Deletes the order with its lines, its shipments and the sales slips in PI_UriLst (made from them); the quotation stops being relayed once no other order relays it.</summary>
    Public Function DeleteOneDenpyo(ByRef PI_clsUri As CLS_D11_Uri, ByRef PI_HdStruct As gtypJyuHd, ByRef PI_UriLst As List(Of CLS_D11_Uri.gtypUriHd), ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim bRollBack As Boolean = False
        DeleteOneDenpyo = -255
        Try
            PO_ErrMsg = ""
            If Not InpYmdOk(PI_HdStruct.DEN_YMD, PO_ErrMsg) Then Exit Function
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Function
                bRollBack = True
            End If
            Dim iRetc As Integer = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            If iRetc <> 0 Then DeleteOneDenpyo = If(iRetc = -100 OrElse iRetc = -150, iRetc, -255) : Exit Function
            ' History is copied before the deletes, while the rows can still be selected.
            If WriteLog(PI_HdStruct, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg) <> 0 Then Exit Function
            ' Shipments and the sales slips in PI_UriLst are removed first. A non-zero result from
            ' that call is returned as it is.
            iRetc = New CLS_D08_Syukka(m_Com01).DeleteSyukka(PI_clsUri, PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PI_UriLst, PI_MntYmd, PO_ErrMsg)
            If iRetc <> 0 Then DeleteOneDenpyo = iRetc : Exit Function
            Dim prm As Object() = {"@KAISYA_CD", PI_HdStruct.KAISYA_CD, "@JDATA_NO", PI_HdStruct.JDATA_NO}
            ' Lines are deleted before the header; one parameter array serves both statements.
            If Not Run("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", "受注データボディの削除", PO_ErrMsg, prm) Then Exit Function
            If Not Run("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", "受注データヘッダの削除", PO_ErrMsg, prm) Then Exit Function
            ' Clears the quotation's relay flag only when no other order relayed it at read time.
            ' Lines read by GetDenpyoLst carry Skip, so UpdateMit changes only the header flag
            ' here unless the caller marked lines Add.
            If PI_HdStruct.MDATA_NO <> 0 AndAlso PI_HdStruct.OtherRelayCnt_as_MDATA_NO <= 0 AndAlso Not UpdateMit(PI_HdStruct, genmJyuRelayFl.Nasi, PO_ErrMsg) Then Exit Function
            If PI_CanCommit Then m_Com01.Commit() : bRollBack = False
            Return 0
        Catch ex As Exception
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        Finally
            If bRollBack Then m_Com01.RollBack()
        End Try
    End Function

    ''' <summary>Sets SYUKKA_ALL_FL: 1 once every shipping line (below the tax lines, not 490) is shipped.</summary>
    Public Function Update_D06_JYU_HD_SyukkaAllFl(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' The flag is 0 while any normal row (GYO_SYU_FL 0) below the tax lines, with DENKU_CD
        ' other than '490', is not fully shipped. It is 1 otherwise, including when there is no
        ' such row. CNTER and CHG_YMD are left unchanged, so a counter a caller already holds
        ' stays valid.
        Return If(Run("UPDATE D06_JYU_HD SET SYUKKA_ALL_FL = CASE WHEN EXISTS (SELECT * FROM D07_JYU_BD AS B WHERE B.KAISYA_CD = @KAISYA_CD AND B.JDATA_NO = @JDATA_NO " &
                      "AND B.GYO_SYU_FL = 0 AND B.LINE_NO < @TAX_LINE AND B.DENKU_CD <> '490' AND B.SYUKKA_FL <> @ALL) THEN 0 ELSE 1 END, MNT_YMD = @MNT_YMD " &
                      "WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", "受注データヘッダの更新", PO_ErrMsg,
                      {"@KAISYA_CD", PI_KaisyaCd, "@JDATA_NO", PI_JDataNo, "@TAX_LINE", gunyTAX_LAST_LINE_NO, "@ALL", CInt(genmSyukkaFl.All), "@MNT_YMD", PI_MntYmd}), 0, -255)
    End Function

    ''' <summary>Numbers new lines (JMEI_SEQ), totals tax by rate and, for slip tax, puts the tax lines (LINE_NO from gunyTAX_LAST_LINE_NO) into PO_Hd.Bd.</summary>
    Public Function SetBdList_DenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl, ByVal PI_TaxHsuFl As genmTaxHsuFl, ByVal PI_GenKakeFl As genmGenKakeFl,
                                        ByRef PI_ZeiCyoseiAri As Boolean, ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit),
                                        ByRef PO_Hd As gtypJyuHd, ByRef PO_Hd_old As gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
        SetBdList_DenpyoZei = -255
        Try
            PO_ErrMsg = ""
            ' Tax lines take LINE_NO values from gunyTAX_LAST_LINE_NO upward. Any line at or above
            ' it counts as a tax line here and in HdPrm.
            Dim maxSeq As Integer = 0, lineNo As Integer = gunyTAX_LAST_LINE_NO, bd As gtypJyuBd
            Dim oldTax As New List(Of gtypJyuBd)
            ' For a stored order, the old lines raise the starting point for new JMEI_SEQ values,
            ' so a line removed in this edit never has its number reused. Its old tax lines are
            ' also kept for reuse.
            If PO_Hd_old.JDATA_NO <> 0 Then
                For Each b As gtypJyuBd In PO_Hd_old.Bd
                    maxSeq = Math.Max(maxSeq, b.JMEI_SEQ)
                    If b.LINE_NO >= gunyTAX_LAST_LINE_NO Then oldTax.Add(b)
                Next
            End If
            For Each b As gtypJyuBd In PO_Hd.Bd
                maxSeq = Math.Max(maxSeq, b.JMEI_SEQ)
            Next
            ' Gives each new line (JMEI_SEQ 0, not DelChk) the next number. With an old highest of
            ' 5 and current numbers 3, 5, 0, 0, the two new lines get 6 and 7. Each line is stored
            ' back because Bd holds copies.
            For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                bd = PO_Hd.Bd(ii)
                If Not bd.DelChk AndAlso bd.JMEI_SEQ = 0 Then maxSeq += 1 : bd.JMEI_SEQ = maxSeq : PO_Hd.Bd(ii) = bd
            Next
            ' When PI_ZeiCyoseiAri is True, the caller's totals are used as given. Otherwise they
            ' are rebuilt from every line not marked Del or DelChk, plus each line's basic-charge
            ' part unless that part is marked Del.
            If Not PI_ZeiCyoseiAri Then
                PI_TotalByZeirit = New List(Of gtypTotalByZeirit)
                For Each b As gtypJyuBd In PO_Hd.Bd
                    If b.KousinSiji = enmKouSiji.Del OrElse b.DelChk Then Continue For
                    FK22_AddToTotalByZeirit(PI_TotalByZeirit, b.KAZEI_CD, b.KAZEI_RM, b.ZEIRIT, b.KIN, b.ZEIOFF, b.ZEI)
                    If b.KihonLine.KousinSiji <> enmKouSiji.Del Then FK22_AddToTotalByZeirit(PI_TotalByZeirit, b.KihonLine.KAZEI_CD, b.KihonLine.KAZEI_RM, b.KihonLine.ZEIRIT, b.KihonLine.KIN, b.KihonLine.ZEIOFF, b.KihonLine.ZEI)
                Next
                ' Rebuilt totals pass through FK22_CalcDenpyoZei with False before the call with
                ' True that every path makes.
                FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, False)
            End If
            FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, True)
            ' For DenSoto and DenUti, each rate's HasuuZei goes to the first non-DelChk line with
            ' the same tax code and rate, and to no other. With HasuuZei 1, that line's ZEI rises
            ' by 1. Under DenUti its ZEIOFF also falls by 1 and its IKKATUZEI becomes the rate's
            ' total.
            If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse PI_TaxProcFl = genmTaxProcFl.DenUti Then
                For Each t As gtypTotalByZeirit In PI_TotalByZeirit
                    For jj As Integer = 0 To PO_Hd.Bd.Count - 1
                        bd = PO_Hd.Bd(jj)
                        If bd.DelChk OrElse bd.KAZEI_CD <> t.KAZEI_CD OrElse bd.ZEIRIT <> t.ZEIRIT Then Continue For
                        If PI_TaxProcFl = genmTaxProcFl.DenUti Then bd.ZEIOFF -= t.HasuuZei : bd.IKKATUZEI = t.IKKATUZEI
                        bd.ZEI += t.HasuuZei
                        PO_Hd.Bd(jj) = bd
                        Exit For
                    Next
                Next
            End If
            ' Only DenSoto gets tax lines: one per tax code and rate, ordered by code and then
            ' rate, skipping rate 0. For example, (A, 8), (A, 10) and (B, 0) give lines at the
            ' base and base + 1, and none for B.
            If PI_TaxProcFl = genmTaxProcFl.DenSoto Then
                Dim first As Boolean = True
                For Each t As gtypTotalByZeirit In PI_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT)
                    If t.ZEIRIT = 0 Then Continue For
                    If Not first Then lineNo += 1
                    first = False
                    ' An old tax line with the same code and rate is reused as Upd, keeping its
                    ' JMEI_SEQ and CNTER; otherwise a new line with the next JMEI_SEQ is added.
                    ' Only IKKATUZEI is set to the tax, and a reused line keeps its other amounts.
                    Dim idx As Integer = oldTax.FindIndex(Function(o) o.KAZEI_CD = t.KAZEI_CD AndAlso o.ZEIRIT = t.ZEIRIT)
                    If idx >= 0 Then
                        bd = oldTax(idx) : oldTax.RemoveAt(idx) : bd.KousinSiji = enmKouSiji.Upd
                    Else
                        bd = New gtypJyuBd : bd.Initialize() : maxSeq += 1 : bd.JMEI_SEQ = maxSeq : bd.KousinSiji = enmKouSiji.Add
                    End If
                    bd.LINE_NO = lineNo : bd.DENKU_CD = If(PI_GenKakeFl = genmGenKakeFl.Cash, "971", "961") : bd.HIN_CD = gunyZEI_CD : bd.HIN_NM1 = "消費税" : bd.HIN_SYU_CD = ""
                    bd.KAZEI_CD = t.KAZEI_CD : bd.ZEIRIT = t.ZEIRIT : bd.IKKATUZEI = t.IKKATUZEI : bd.INPMAN = gstrInpMan
                    PO_Hd.Bd.Add(bd)
                Next
            End If
            ' Old tax lines left unmatched are appended as Del so WriteBd removes them. When the
            ' slip is not DenSoto, that means all of them.
            For Each b As gtypJyuBd In oldTax
                bd = b : bd.KousinSiji = enmKouSiji.Del : PO_Hd.Bd.Add(bd)
            Next
            Return 0
        Catch ex As Exception
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        End Try
    End Function

    Private Function InpYmdOk(ByVal PI_DenYmd As String, ByRef PO_ErrMsg As String) As Boolean
        ' Limits are compared as strings, so they and PI_DenYmd must share one fixed-width date
        ' format. A blank limit means no bound on that side.
        If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_DenYmd Then
            PO_ErrMsg = "受注日には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。" : Return False
        End If
        If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_DenYmd > gunyINP_MAX_YMD_JYUHTU Then
            PO_ErrMsg = "受注日には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。" : Return False
        End If
        Return True
    End Function

    ''' <summary>Row lock on the header; -100 when its CNTER is not PI_OldCnter (-1: not checked), -150 when it is gone.</summary>
    Friend Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim ds As New DataSet
        ' UPDLOCK holds the row until the surrounding transaction ends, so callers run this after
        ' BeginTrans and keep the lock until Commit or RollBack.
        Select Case m_Com01.ExecuteAdapterPrm("SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) WHERE JDATA_NO = @JDATA_NO AND KAISYA_CD = @KAISYA_CD", ds, "@JDATA_NO", PI_JDataNo, "@KAISYA_CD", PI_KaisyaCd)
            Case Com01Err.Ok
                ' A missing row exits the Select and reaches the -150 result below; Inv from the
                ' adapter ends up there too.
                If ds.Tables(0).Rows.Count = 0 Then Exit Select
                ' For example, a held CNTER of 3 against a stored 4 gives -100. Passing -1 only
                ' takes the lock.
                If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then Return 0
                PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Return -100
            Case Com01Err.Inv
            Case Com01Err.LockErr
                ' A lock conflict reported by the adapter gives -255, not -100.
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])" : Return -255
            Case Else
                PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])" : Return -255
        End Select
        PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf & "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
        Return -150
    End Function

    ''' <summary>Writes each line (and its basic-charge row) as KousinSiji says.</summary>
    Private Function WriteBd(ByRef PI_Hd As gtypJyuHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' The key includes GYO_SYU_FL, so a line's normal row (0) and basic-charge row (1) are
        ' addressed separately.
        Const C_WHERE As String = " WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO AND JMEI_SEQ = @JMEI_SEQ AND GYO_SYU_FL = @GYO_SYU_FL"
        ' Both statements are built once and reused for every row.
        Dim ins As String = "INSERT INTO D07_JYU_BD (" & C_BD_COLS & ", TRK_YMD, MNT_YMD, CHG_YMD, CNTER) VALUES (@" & C_BD_COLS.Replace(", ", ", @") & ", @MNT_YMD, @MNT_YMD, @MNT_YMD, 0)"
        Dim upd As String = "UPDATE D07_JYU_BD SET " & SetList(C_BD_COLS, 4) & ", MNT_YMD = @MNT_YMD, CHG_YMD = @MNT_YMD, CNTER = CNTER + 1" & C_WHERE
        For Each bd As gtypJyuBd In PI_Hd.Bd
            ' A whole line marked Del is deleted by JMEI_SEQ alone, which removes both of its
            ' rows; its KihonLine instruction is then ignored.
            If bd.KousinSiji = enmKouSiji.Del Then
                If Not Run("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO AND JMEI_SEQ = @JMEI_SEQ", "受注データボディの削除", PO_ErrMsg, BdPrm(PI_Hd, bd, 0, PI_MntYmd)) Then Return -255
                Continue For
            End If
            ' The basic-charge row is a copy of the line with the tax, price and cost figures
            ' taken from KihonLine. It therefore shares the line's JMEI_SEQ, LINE_NO, product and
            ' quantity.
            Dim kihon As gtypJyuBd = bd
            With bd.KihonLine
                kihon.KAZEI_CD = .KAZEI_CD : kihon.ZEIRIT = .ZEIRIT : kihon.TANKA = .TANKA : kihon.KIN = .KIN : kihon.ZEIOFF = .ZEIOFF : kihon.ZEI = .ZEI
                kihon.IKKATUZEI = .IKKATUZEI : kihon.GENTANKA = .GENTANKA : kihon.GENKA = .GENKA
            End With
            ' Two passes: row 0 under the line's instruction, then row 1 under KihonLine's. A line
            ' marked Upd with KihonLine Add updates row 0 and inserts row 1. Skip leaves that row
            ' as stored.
            For Each w As Tuple(Of gtypJyuBd, Integer, enmKouSiji) In {Tuple.Create(bd, 0, bd.KousinSiji), Tuple.Create(kihon, 1, bd.KihonLine.KousinSiji)}
                Dim prm As Object() = BdPrm(PI_Hd, w.Item1, w.Item2, PI_MntYmd)
                Select Case w.Item3
                    ' The first failure returns -255 at once. Rows already written remain until
                    ' the transaction is rolled back.
                    Case enmKouSiji.Add : If Not Run(ins, "受注データボディの追加", PO_ErrMsg, prm) Then Return -255
                    Case enmKouSiji.Upd : If Not Run(upd, "受注データボディの更新", PO_ErrMsg, prm) Then Return -255
                    Case enmKouSiji.Del : If Not Run("DELETE FROM D07_JYU_BD" & C_WHERE, "受注データボディの削除", PO_ErrMsg, prm) Then Return -255
                End Select
            Next
        Next
        Return 0
    End Function

    ''' <summary>Marks the quotation the order came from: JYU_RELAY_FL, and JYU_SUMI_FL of the quotation lines taken over.</summary>
    Private Function UpdateMit(ByRef PI_Hd As gtypJyuHd, ByVal PI_Fl As genmJyuRelayFl, ByRef PO_ErrMsg As String) As Boolean
        ' CNTER + 1 makes anyone holding the quotation's old counter fail their own check.
        If Not Run("UPDATE D01_MIT_HD SET JYU_RELAY_FL = @FL, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND MDATA_NO = @MDATA_NO", "見積データヘッダの更新", PO_ErrMsg,
                   {"@FL", CInt(PI_Fl), "@KAISYA_CD", PI_Hd.KAISYA_CD, "@MDATA_NO", PI_Hd.MDATA_NO}) Then Return False
        If PI_Hd.Bd Is Nothing Then Return True
        For Each bd As gtypJyuBd In PI_Hd.Bd
            ' Only lines being added that carry a quotation line number mark that line. The mark
            ' is always JyutyuZumi whatever PI_Fl is, so deleting an order leaves its quotation
            ' lines marked.
            If bd.MMEI_SEQ_for_JyuSumiFlUpd = 0 OrElse bd.KousinSiji <> enmKouSiji.Add Then Continue For
            If Not Run("UPDATE D02_MIT_BD SET JYU_SUMI_FL = @FL, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND MDATA_NO = @MDATA_NO AND MMEI_SEQ = @MMEI_SEQ", "見積データボディの更新", PO_ErrMsg,
                       {"@FL", CInt(genmJyuSumiFl.JyutyuZumi), "@KAISYA_CD", PI_Hd.KAISYA_CD, "@MDATA_NO", PI_Hd.MDATA_NO, "@MMEI_SEQ", bd.MMEI_SEQ_for_JyuSumiFlUpd}) Then Return False
        Next
        Return True
    End Function

    ''' <summary>History (gunyRIREKI_KBN): copies the header and its lines into DR06_JYU_HD_LOG / DR07_JYU_BD_LOG.</summary>
    Private Function WriteLog(ByRef PI_Hd As gtypJyuHd, ByVal PI_LogKbn As genmLogKbn, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes nothing and returns 0 unless history is switched on.
        If gunyRIREKI_KBN <> genmRirekiKbn.Yes Then Return 0
        Dim prm As Object() = {"@KAISYA_CD", PI_Hd.KAISYA_CD, "@JDATA_NO", PI_Hd.JDATA_NO, "@LOG_FL", CInt(PI_LogKbn), "@MNT_YMD", PI_MntYmd}
        ' Copies the header as currently stored, with its TRK_YMD, CHG_YMD and CNTER, and stamps
        ' MNT_YMD and LOG_FL. The body copy below carries no TRK_YMD or CHG_YMD.
        If Not Run("INSERT INTO DR06_JYU_HD_LOG (" & C_HD_COLS & ", TRK_YMD, CHG_YMD, CNTER, MNT_YMD, LOG_FL) SELECT " & C_HD_COLS & ", TRK_YMD, CHG_YMD, CNTER, @MNT_YMD, @LOG_FL " &
                   "FROM D06_JYU_HD WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", "受注データヘッダ履歴の追加", PO_ErrMsg, prm) Then Return -255
        If Not Run("INSERT INTO DR07_JYU_BD_LOG (" & C_BD_COLS & ", CNTER, MNT_YMD, LOG_FL) SELECT " & C_BD_COLS & ", CNTER, @MNT_YMD, @LOG_FL " &
                   "FROM D07_JYU_BD WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO", "受注データボディ履歴の追加", PO_ErrMsg, prm) Then Return -255
        Return 0
    End Function

    Private Function HdPrm(ByRef h As gtypJyuHd, ByVal PI_MntYmd As String) As Object()
        '伝票金額（税込）と明細行数（消費税行を除く）は明細から数える
        Dim bd As List(Of gtypJyuBd) = h.Bd.FindAll(Function(b) Not b.DelChk AndAlso b.KousinSiji <> enmKouSiji.Del)
        ' JYU_NO and MIT_NO are trimmed and padded left to 9, the same form MakeSqlRead's bounds
        ' use. Each name must match a column of C_HD_COLS, apart from @MNT_YMD.
        Return {"@KAISYA_CD", h.KAISYA_CD, "@JDATA_NO", h.JDATA_NO, "@JYU_NO", h.JYU_NO.Trim.PadLeft(9), "@DEN_YMD", h.DEN_YMD, "@SETL_YMD", h.SETL_YMD, "@MDATA_NO", h.MDATA_NO, "@MIT_NO", h.MIT_NO.Trim.PadLeft(9),
                "@START_YMD", h.START_YMD, "@HAIT_YMD", h.HAIT_YMD, "@HAIT_TIME", h.HAIT_TIME, "@TOKSK_CD", h.TOKSK_CD, "@TOKSK_NM1", h.TOKSK_NM1, "@TOKSK_NM2", h.TOKSK_NM2,
                "@GENBA_CD", h.GENBA_CD, "@GENBA_NM1", h.GENBA_NM1, "@GENBA_NM2", h.GENBA_NM2, "@POST_NO", h.POST_NO, "@ADR1", h.ADR1, "@ADR2", h.ADR2, "@TELNO", h.TELNO,
                "@GOTANTOU", h.GOTANTOU, "@GOTANTOU_CD", h.GOTANTOU_CD, "@TOKSK_TNO", h.TOKSK_TNO, "@GENKAKE_FL", CInt(h.GENKAKE_FL), "@TAX_PROC_FL", CInt(h.TAX_PROC_FL), "@SIME_TYPE", CInt(h.SIME_TYPE),
                "@SIME_YMD_FL", h.SIME_YMD_FL, "@SIME_YMD_FIRST", h.SIME_YMD_FIRST, "@TAN_CD", h.TAN_CD, "@UNSO_TAN_CD", h.UNSO_TAN_CD, "@BUKA_CD", h.BUKA_CD, "@JIGYOU_CD", h.JIGYOU_CD,
                "@KENMEI", h.KENMEI, "@TEKI_CD", h.TEKI_CD, "@TEKI_NM", h.TEKI_NM, "@MEMO", h.MEMO, "@FILE_PATH", h.FILE_PATH, "@CHECK_FL", h.CHECK_FL, "@DENHA_FL", h.DENHA_FL,
                "@IMPORT_FL", h.IMPORT_FL, "@TOTAL_KIN", bd.Sum(Function(b) b.ZEIOFF + b.IKKATUZEI + b.KihonLine.ZEIOFF + b.KihonLine.IKKATUZEI),
                "@LINE_CNT", bd.FindAll(Function(b) b.LINE_NO < gunyTAX_LAST_LINE_NO).Count, "@INPMAN", h.INPMAN, "@MNT_YMD", PI_MntYmd}
    End Function

    Private Function BdPrm(ByRef h As gtypJyuHd, ByRef b As gtypJyuBd, ByVal PI_GyoSyuFl As Integer, ByVal PI_MntYmd As String) As Object()
        ' GYO_SYU_FL comes from the argument, not from the line, so one line yields both row 0 and
        ' row 1. JYU_NO comes from the header; MDATA_NO and MIT_NO come from the line.
        Return {"@KAISYA_CD", h.KAISYA_CD, "@JDATA_NO", h.JDATA_NO, "@JYU_NO", h.JYU_NO.Trim.PadLeft(9), "@JMEI_SEQ", b.JMEI_SEQ, "@GYO_SYU_FL", PI_GyoSyuFl, "@LINE_NO", b.LINE_NO,
                "@DENKU_CD", b.DENKU_CD, "@SOUKO_CD", b.SOUKO_CD, "@HIN_CD", b.HIN_CD, "@HIN_NM1", b.HIN_NM1, "@KIKAKU", b.KIKAKU, "@HIN_SYU_CD", b.HIN_SYU_CD, "@KAZEI_CD", b.KAZEI_CD,
                "@ZEIRIT", b.ZEIRIT, "@SUR", b.SUR, "@TANI_NM", b.TANI_NM, "@TANKA", b.TANKA, "@KIN", b.KIN, "@ZEIOFF", b.ZEIOFF, "@ZEI", b.ZEI, "@IKKATUZEI", b.IKKATUZEI,
                "@GENTANKA", b.GENTANKA, "@GENKA", b.GENKA, "@HAIT_KBN", b.HAIT_KBN, "@HENK_YMD", b.HENK_YMD, "@TUKISU", b.TUKISU, "@NISSU", b.NISSU, "@HOSYO_NISSU", b.HOSYO_NISSU,
                "@IDLE_VALID_FL", CInt(b.IDLE_VALID_FL), "@SYUKKA_FL", CInt(b.SYUKKA_FL), "@BIKOU", b.BIKOU, "@SIRSK_CD", b.SIRSK_CD, "@CHECK_MK", b.CHECK_MK, "@MDATA_NO", b.MDATA_NO,
                "@MIT_NO", b.MIT_NO.Trim.PadLeft(9), "@SET_OYAKO_FL", b.SET_OYAKO_FL, "@INPMAN", b.INPMAN, "@MNT_YMD", PI_MntYmd}
    End Function

    ''' <summary>"COL = @COL, ..." for the columns after the first PI_Skip (the key).</summary>
    Private Shared Function SetList(ByVal PI_Cols As String, ByVal PI_Skip As Integer) As String
        ' Splits on exactly ", ", so SetList("A, B, C", 1) gives "B = @B, C = @C".
        Return String.Join(", ", PI_Cols.Split({", "}, StringSplitOptions.None).Skip(PI_Skip).Select(Function(c) c & " = @" & c))
    End Function

    Private Function Run(ByVal PI_Sql As String, ByVal PI_What As String, ByRef PO_ErrMsg As String, ByVal PI_Prm As Object()) As Boolean
        ' True only on Ok. A lock error and any other failure both return False with a message in
        ' PO_ErrMsg; the latter also carries m_Com01's error text.
        Select Case m_Com01.RunSqlPrm(PI_Sql, 0, PI_Prm)
            Case Com01Err.Ok : Return True
            Case Com01Err.LockErr : PO_ErrMsg = "他で処理中のため、" & PI_What & "ができませんでした。"
            Case Else : PO_ErrMsg = PI_What & "に失敗しました。" & vbCrLf & m_Com01.ErrorMessage
        End Select
        Return False
    End Function
End Class
