''' <summary>
''' 現場マスタ(M33_GENBA)のクラス
''' </summary>
Public Class CLS_M33_Genba

    Private Const C_TBL_NM As String = "現場マスタ"
    ''' <summary>
    ''' Begins with the key columns TOKSK_CD and GENBA_CD, the latter mapped to CD. TOKSK_RM, the
    ''' audit columns and CNTER are appended only when reading.
    ''' </summary>
    Private Const C_MAP As String = "TOKSK_CD,CD=GENBA_CD,NM1=GENBA_NM1,NM2=GENBA_NM2,RM=GENBA_RM,KM=GENBA_KM,POST_NO,ADR1,ADR2,TEL1,TEL2,TEL3,MAIL1,MAIL2,MAIL3,GOTANTOU,BIKOU,SIYO_KBN"
    ''' <summary>
    ''' Used by GetOneGenba and GetNewGenbaNo. It has no joins, unlike FncSqlSearch, so customer and
    ''' staff names are not produced by it.
    ''' </summary>
    Private Const C_SQL As String = "SELECT * FROM M33_GENBA WHERE KAISYA_CD = @KAISYA_CD AND TOKSK_CD = @TOKSK"

    Public m_Com01 As Com01
    ''' <summary>GetGenbaの検索条件</summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Cd1 and Cd2 bound an inclusive GENBA_CD range compared as strings, and either may be empty
    ''' to leave that side open. An empty TokskCd searches across all customers.
    ''' </summary>
    Public Structure gtypSearch
        Dim TokskCd, Cd1, Cd2, Cd_Like, Km_Like, Nm_Like, Adr_Like, Tel_Like As String
        Dim SiyoKbn As MstDef.defFindSiyoKbn

        Public Sub Initialize()
            TokskCd = "" : Cd1 = "" : Cd2 = "" : Cd_Like = "" : Km_Like = "" : Nm_Like = "" : Adr_Like = "" : Tel_Like = ""
            SiyoKbn = MstDef.defFindSiyoKbn.All
        End Sub
    End Structure

    ''' <summary>
    ''' TOKSK_RM is filled only by GetGenba, from the M32 join. KousinSiji is in no column map.
    ''' </summary>
    Public Structure gtypGenba
        Dim TOKSK_CD, TOKSK_RM, CD, NM1, NM2, RM, KM, POST_NO, ADR1 As String
        Dim ADR2, TEL1, TEL2, TEL3, MAIL1, MAIL2, MAIL3, GOTANTOU As String
        Dim BIKOU, TRK_YMD, MNT_YMD, INPMAN As String
        Dim CNTER As Integer
        Dim SIYO_KBN As FKDef.genmSiyoKbn
        Dim KousinSiji As MstDef.defKousin

        Public Sub Initialize()
            TOKSK_CD = "" : TOKSK_RM = "" : CD = "" : NM1 = "" : NM2 = "" : RM = "" : KM = "" : POST_NO = "" : ADR1 = ""
            ADR2 = "" : TEL1 = "" : TEL2 = "" : TEL3 = "" : MAIL1 = "" : MAIL2 = "" : MAIL3 = "" : GOTANTOU = ""
            BIKOU = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = ""
            ' A new site starts as in use; the customer structure, by contrast, starts SIYO_KBN at
            ' 0.
            CNTER = 0 : SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M33_Genba初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        ' Starts with no narrowing conditions, so callers set m_Joken before searching.
        m_Joken.Initialize()
    End Sub

    ''' <summary>m_Joken に合う現場を得意先・現場コード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetGenba(ByRef PO_DataList As List(Of gtypGenba), ByRef PO_ErrMsg As String) As Integer
        ' The SQL and parameters come from the same two helpers as the DataSet overload, so both
        ' overloads select the same rows; this one maps them into structures.
        Return MstRead(m_Com01, FncSqlSearch(), C_MAP & ",TOKSK_RM,TRK_YMD,MNT_YMD,INPMAN,CNTER", PO_DataList, PO_ErrMsg, C_TBL_NM, FncPrmSearch())
    End Function

    ''' <summary>m_Joken に合う現場(得意先名・入力者名付き)をPO_Dsに読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetGenba(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' The company pair is prepended by hand because ExecuteAdapterPrm is called directly,
        ' while the list overload does not pass it to MstRead. Concat joins it with the search
        ' pairs into one flat name/value array.
        Select Case m_Com01.ExecuteAdapterPrm(FncSqlSearch(), PO_Ds, New Object() {"@KAISYA_CD", FK01.gstrKaiCd}.Concat(FncPrmSearch()).ToArray)
            ' A negative result becomes -255 with a message. The no-data code is returned
            ' unchanged. Any other result counts as success.
            Case Is < Com01Def.Com01Err.Ok
                PO_ErrMsg = C_TBL_NM & "の読み込みに失敗しました。"
                Return -255
            Case Com01Def.Com01Err.Inv
                Return Com01Def.Com01Err.Inv
        End Select
        Return 0
    End Function

    Private Function FncSqlSearch() As String
        ' ISNULL turns a missing customer or staff row into empty names instead of NULL. INPMAN is
        ' looked up as a staff code to give INPMAN_NM.
        Return "SELECT M33.*, ISNULL(M32.TOKSK_NM1, '') AS TOKSK_NM1, ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ISNULL(M29.TAN_NM, '') AS INPMAN_NM FROM M33_GENBA AS M33" &
            " LEFT JOIN M32_TOKSK AS M32 ON M32.KAISYA_CD = M33.KAISYA_CD AND M32.TOKSK_CD = M33.TOKSK_CD" &
            " LEFT JOIN M29_TANTO AS M29 ON M29.KAISYA_CD = M33.KAISYA_CD AND M29.TAN_CD = M33.INPMAN" &
            " WHERE M33.KAISYA_CD = @KAISYA_CD AND (@TOKSK = '' OR M33.TOKSK_CD = @TOKSK) AND (@CD1 = '' OR M33.GENBA_CD >= @CD1) AND (@CD2 = '' OR M33.GENBA_CD <= @CD2)" &
            " AND (@SIYO = -1 OR M33.SIYO_KBN = @SIYO) AND M33.GENBA_CD LIKE @CDL AND M33.GENBA_KM LIKE @KML AND (M33.GENBA_NM1 LIKE @NML OR M33.GENBA_NM2 LIKE @NML)" &
            " AND (M33.ADR1 LIKE @ADRL OR M33.ADR2 LIKE @ADRL) AND (M33.TEL1 LIKE @TELL OR M33.TEL2 LIKE @TELL OR M33.TEL3 LIKE @TELL) ORDER BY M33.TOKSK_CD, M33.GENBA_CD"
    End Function

    Private Function FncPrmSearch() As Object()
        With m_Joken
            ' Name/value pairs in the order both callers expect. Each Like text becomes %text%, so
            ' an empty text matches any non-null value, and @SIYO -1 removes the usage filter.
            Return {"@TOKSK", .TokskCd, "@CD1", .Cd1, "@CD2", .Cd2, "@SIYO", CInt(.SiyoKbn), "@CDL", "%" & .Cd_Like & "%", "@KML", "%" & .Km_Like & "%",
                    "@NML", "%" & .Nm_Like & "%", "@ADRL", "%" & .Adr_Like & "%", "@TELL", "%" & .Tel_Like & "%"}
        End With
    End Function

    ''' <summary>現場1件を読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetOneGenba(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByRef PO_Data As gtypGenba, ByRef PO_ErrMsg As String, Optional ByVal PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer
        Dim lst As New List(Of gtypGenba)
        ' Reset first, so a failed read leaves empty strings and SIYO_KBN in use rather than stale
        ' values.
        PO_Data.Initialize()
        ' C_SQL filters by @TOKSK, so both the customer code and the site code are needed to pick
        ' one site.
        Dim rtn As Integer = MstRead(m_Com01, C_SQL & " AND GENBA_CD = @CD AND (@SIYO = -1 OR SIYO_KBN = @SIYO)", C_MAP & ",TRK_YMD,MNT_YMD,INPMAN,CNTER", lst, PO_ErrMsg, C_TBL_NM, "@TOKSK", PI_TokskCd, "@CD", PI_Cd, "@SIYO", CInt(PI_SiyoKbn))
        If rtn = 0 Then PO_Data = lst(0)
        Return rtn
    End Function

    ''' <summary>得意先の数字の現場コードの最大+1を6桁で返す(読めなければ"")</summary>
    Public Function GetNewGenbaNo(ByVal PI_TokskCd As String) As String
        Dim lst As New List(Of gtypGenba), msg As String = "", no As Long = 0
        ' Only a negative result returns "". The no-data code 15 is not below 0, so it continues
        ' with an empty list and gives "000001".
        If MstRead(m_Com01, C_SQL, "CD=GENBA_CD", lst, msg, C_TBL_NM, "@TOKSK", PI_TokskCd) < 0 Then Return ""
        For Each g As gtypGenba In lst
            ' Only codes made entirely of digits count. For example, 000007, A01 and 12 give a
            ' maximum of 12 and a result of "000013"; CLng drops the leading zeros.
            If g.CD.Trim <> "" AndAlso g.CD.Trim.All(AddressOf Char.IsDigit) Then no = Math.Max(no, CLng(g.CD))
        Next
        ' PadLeft only adds zeros and never shortens, so a maximum of 999999 gives the seven-digit
        ' "1000000".
        Return CStr(no + 1).PadLeft(6, "0"c)
    End Function

    ''' <summary>現場をロックし、PI_OldCnterが-1以外なら更新カウンタを比べる。0:正常、-100:他で更新、-150:削除済、-255:異常</summary>
    Public Function FncLockMyRec(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Locked by both key columns, because a site code is unique only within its customer.
        Return MstLock(m_Com01, "M33_GENBA", C_TBL_NM, PO_ErrMsg, PI_OldCnter, "TOKSK_CD", PI_TokskCd, "GENBA_CD", PI_Cd)
    End Function

    Public Function FncInsert(ByRef PI_Struct As gtypGenba, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M33_GENBA", C_MAP, 2, PI_Struct, True, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncUpdate(ByRef PI_Struct As gtypGenba, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Return MstWrite(m_Com01, "M33_GENBA", C_MAP, 2, PI_Struct, False, PI_CanCommit, PO_ErrMsg, C_TBL_NM)
    End Function

    Public Function FncDelete(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Deletes by the customer and site code pair. Usage in slips is not checked here;
        ' FncCheck_HenkZan does that.
        Return MstDelete(m_Com01, "M33_GENBA", PI_CanCommit, PO_ErrMsg, C_TBL_NM, "TOKSK_CD", PI_TokskCd, "GENBA_CD", PI_Cd)
    End Function

    ''' <summary>見積・受注・出荷で使われた現場なら15(PO_ErrMsgに理由)。0:未使用、-255:異常</summary>
    Public Function FncCheck_HenkZan(ByVal PI_TokskCd As String, ByVal PI_Cd As String, ByRef PO_ErrMsg As String) As Integer
        ' Same three tables, in the same order, as the customer check, but a row must match both
        ' TOKSK_CD and GENBA_CD. The first table that returns Ok decides the message.
        For Each t As String() In {({"D01_MIT_HD", "見積データ"}), ({"D06_JYU_HD", "受注データ"}), ({"D08_SYUKKA", "出荷データ"})}
            Dim ds As New DataSet
            Select Case m_Com01.ExecuteAdapterPrm("SELECT GENBA_CD FROM " & t(0) & " WHERE KAISYA_CD = @KAISYA_CD AND TOKSK_CD = @TOKSK AND GENBA_CD = @CD", ds, "@KAISYA_CD", FK01.gstrKaiCd, "@TOKSK", PI_TokskCd, "@CD", PI_Cd)
                Case Com01Def.Com01Err.Ok
                    PO_ErrMsg = t(1) & "で使用されているため、使用区分を変更できません(" & C_TBL_NM & "[" & PI_TokskCd & "、" & PI_Cd & "])"
                    Return 15
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = t(1) & "の読み込みに失敗しました。"
                    Return -255
            End Select
        Next
        PO_ErrMsg = ""
        Return 0
    End Function

    ''' <summary>登録前チェック。エラーの項目を返す(無ければ0件)</summary>
    Public Function FncErrCheck(ByRef PI_Struct As gtypGenba, ByRef PO_ErrMsg As String) As List(Of MstDef.gtypMstErrCheck)
        Dim lst As New List(Of MstDef.gtypMstErrCheck), e As New MstDef.gtypMstErrCheck
        PO_ErrMsg = ""
        ' Four fields are required here, the parent customer code among them. Every failure is
        ' collected rather than stopping at the first one.
        If PI_Struct.TOKSK_CD.Trim = "" Then e.SetValue("得意先コード", "得意先コードが入力されていません") : lst.Add(e)
        If PI_Struct.CD.Trim = "" Then e.SetValue("現場コード", "現場コードが入力されていません") : lst.Add(e)
        If PI_Struct.NM1.Trim = "" Then e.SetValue("現場名1", "現場名1が入力されていません") : lst.Add(e)
        If PI_Struct.RM.Trim = "" Then e.SetValue("現場略称", "現場略称が入力されていません") : lst.Add(e)
        Return lst
    End Function

End Class
