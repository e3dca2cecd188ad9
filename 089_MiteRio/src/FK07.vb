''' <summary>
''' Code lists of the entry screens: each FK07_Set*Lst reads its master into the array (and, when a combo is
''' given, fills the combo in the same order, text = name, tag = code); each FK07_Get*Idx finds a code in the array.
''' Set*Lst return 0, 1 when the master holds no rows, or -255 with PO_ErrMsg.
''' </summary>
Public Module FK07

    ''' <summary>
    ''' One 伝区 row; the code is stored trimmed and the name as read.
    ''' </summary>
    Public Structure gtypFK07Denku
        Public DENKU_CD As String
        Public DENKU_RM As String
        Public SIYO_KBN As Integer
        Public KNG_FUGO As Integer
        Public SUR_FUGO As Integer
        Public TANKA_FUGO As Integer
    End Structure

    Public Structure gtypFK07HaiHen
        Public HAIHEN_CD As String
        Public HAIHEN_NM As String
    End Structure

    Public Structure gtypFK07Hinsyu
        Public HIN_SYU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As Integer
        Public SIYO_KBN As Integer
    End Structure

    Public Structure gtypFK07Tani
        Public TANI_CD As String
        Public TANI_NM As String
    End Structure

    ''' <summary>
    ''' MinSEKOU holds the earliest SEKOU_YMD of the rate rows as text, or an empty string when the
    ''' class has no rate rows.
    ''' </summary>
    Public Structure gtypFK07Kazei
        Public KAZEI As String
        Public KAZEI_RM As String
        Public SIYO_KBN As Integer
        Public MinSEKOU As String
    End Structure

    ''' <summary>伝区 (C06_DENKU) of one slip kind. PI_SiyoKbn 1: in use only, -1: all. PI_Where: extra condition on alias C06.</summary>
    Public Function FK07_SetDenkuLst(ByVal PI_DenBnrCd As String, ByRef PO_Lst() As gtypFK07Denku, ByVal PI_Cbo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                     ByVal PI_SiyoKbn As Integer, ByVal PI_Where As String, Optional ByVal PI_FirstBlank As Boolean = False) As Integer
        Dim dt As DataTable = Nothing
        ' PI_SiyoKbn -1 adds no filter, and any other value is appended as a literal; for example,
        ' 1 gives " AND C06.SIYO_KBN = 1". A non-empty PI_Where is joined with AND, so it must be
        ' a condition written against alias C06.
        Dim rtn As Integer = Read("SELECT DENKU_CD, DENKU_RM, SIYO_KBN, KNG_FUGO, SUR_FUGO, TANKA_FUGO FROM C06_DENKU AS C06 WHERE C06.KAISYA_CD = @KAISYA_CD AND C06.DEN_BNR_CD = @CD" &
                                  If(PI_SiyoKbn = -1, "", " AND C06.SIYO_KBN = " & PI_SiyoKbn) & If(PI_Where = "", "", " AND " & PI_Where) & " ORDER BY C06.DENKU_CD",
                                  PI_DenBnrCd, "伝区マスタ", PI_Cbo, PI_FirstBlank, "DENKU_RM", "DENKU_CD", dt, PO_ErrMsg)
        ' Sizes the array to the row count minus one, so 3 rows give indices 0 to 2. When Read
        ' failed, dt is still Nothing, so ReDim(-1) leaves an empty array and the loop does not
        ' run.
        ReDim PO_Lst(If(dt Is Nothing, 0, dt.Rows.Count) - 1)
        For i As Integer = 0 To PO_Lst.Length - 1
            Dim r As DataRow = dt.Rows(i)
            ' The code is trimmed, matching the trimmed tag that Read puts on the combo and the
            ' trimmed lookup in Idx.
            PO_Lst(i) = New gtypFK07Denku With {.DENKU_CD = r("DENKU_CD").ToString.Trim, .DENKU_RM = r("DENKU_RM").ToString, .SIYO_KBN = CInt(r("SIYO_KBN")),
                                                .KNG_FUGO = CInt(r("KNG_FUGO")), .SUR_FUGO = CInt(r("SUR_FUGO")), .TANKA_FUGO = CInt(r("TANKA_FUGO"))}
        Next
        Return rtn
    End Function

    ''' <summary>配返区分 (M37_HAIHEN) in use, of one kind (genmHaihenFl).</summary>
    Public Function FK07_SetHaiHenLst(ByVal PI_HaihenFl As Integer, ByRef PO_Lst() As gtypFK07HaiHen, ByVal PI_Cbo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                      ByVal PI_FirstBlank As Boolean) As Integer
        Dim dt As DataTable = Nothing
        ' Only rows of the given HAIHEN_FL with SIYO_KBN 1 are read.
        Dim rtn As Integer = Read("SELECT HAIHEN_CD, HAIHEN_NM FROM M37_HAIHEN WHERE KAISYA_CD = @KAISYA_CD AND HAIHEN_FL = @CD AND SIYO_KBN = 1 ORDER BY HAIHEN_CD",
                                  PI_HaihenFl, "配返区分マスタ", PI_Cbo, PI_FirstBlank, "HAIHEN_NM", "HAIHEN_CD", dt, PO_ErrMsg)
        ReDim PO_Lst(If(dt Is Nothing, 0, dt.Rows.Count) - 1)
        For i As Integer = 0 To PO_Lst.Length - 1
            PO_Lst(i) = New gtypFK07HaiHen With {.HAIHEN_CD = dt.Rows(i)("HAIHEN_CD").ToString.Trim, .HAIHEN_NM = dt.Rows(i)("HAIHEN_NM").ToString}
        Next
        Return rtn
    End Function

    ''' <summary>品種 (M62_HIN_SYU) in JUNJO order; PI_IncludeSiyoOff also lists those not in use.</summary>
    Public Function FK07_SetHinsyuLst(ByVal PI_IncludeSiyoOff As Boolean, ByRef PO_Lst() As gtypFK07Hinsyu, ByVal PI_Cbo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                      ByVal PI_FirstBlank As Boolean, Optional ByVal PI_ShowCd As Boolean = False) As Integer
        Dim dt As DataTable = Nothing
        ' With PI_ShowCd the combo text is the code, a space and the name, while the array keeps
        ' the name alone. Nothing is passed for @CD because this query has no code condition.
        Dim rtn As Integer = Read("SELECT HIN_SYU_CD, HIN_SYU_RM, HIN_SYU_BNR, SIYO_KBN, " & If(PI_ShowCd, "HIN_SYU_CD + ' ' + HIN_SYU_RM", "HIN_SYU_RM") & " AS TXT " &
                                  "FROM M62_HIN_SYU WHERE KAISYA_CD = @KAISYA_CD" & If(PI_IncludeSiyoOff, "", " AND SIYO_KBN = 1") & " ORDER BY JUNJO, HIN_SYU_CD",
                                  Nothing, "品種マスタ", PI_Cbo, PI_FirstBlank, "TXT", "HIN_SYU_CD", dt, PO_ErrMsg)
        ReDim PO_Lst(If(dt Is Nothing, 0, dt.Rows.Count) - 1)
        For i As Integer = 0 To PO_Lst.Length - 1
            Dim r As DataRow = dt.Rows(i)
            PO_Lst(i) = New gtypFK07Hinsyu With {.HIN_SYU_CD = r("HIN_SYU_CD").ToString.Trim, .HIN_SYU_RM = r("HIN_SYU_RM").ToString,
                                                 .HIN_SYU_BNR = CInt(r("HIN_SYU_BNR")), .SIYO_KBN = CInt(r("SIYO_KBN"))}
        Next
        Return rtn
    End Function

    ''' <summary>単位 (M21_TANI); PI_TaniCd, when given, narrows to that unit.</summary>
    Public Function FK07_SetTaniLst(ByRef PO_Lst() As gtypFK07Tani, ByVal PI_Cbo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String, ByVal PI_TaniCd As String,
                                    ByVal PI_FirstBlank As Boolean) As Integer
        Dim dt As DataTable = Nothing
        ' An empty PI_TaniCd leaves out the code condition, so every unit is listed; Read still
        ' sends @CD, but the query does not use it.
        Dim rtn As Integer = Read("SELECT TANI_CD, TANI_NM FROM M21_TANI WHERE KAISYA_CD = @KAISYA_CD" & If(PI_TaniCd = "", "", " AND TANI_CD = @CD") & " ORDER BY TANI_CD",
                                  PI_TaniCd, "単位マスタ", PI_Cbo, PI_FirstBlank, "TANI_NM", "TANI_CD", dt, PO_ErrMsg)
        ReDim PO_Lst(If(dt Is Nothing, 0, dt.Rows.Count) - 1)
        For i As Integer = 0 To PO_Lst.Length - 1
            PO_Lst(i) = New gtypFK07Tani With {.TANI_CD = dt.Rows(i)("TANI_CD").ToString.Trim, .TANI_NM = dt.Rows(i)("TANI_NM").ToString}
        Next
        Return rtn
    End Function

    ''' <summary>課税区分 (M01_KAZEI_HD) of one tax side (ZEIBUN); MinSEKOU is the first enforcement date of its rates (M01_KAZEI_BD).</summary>
    Public Function FK07_SetKazeiLst(ByVal PI_Zeibun As Integer, ByRef PO_Lst() As gtypFK07Kazei, ByVal PI_Cbo As Ctl_GcColorCombo, ByRef PO_ErrMsg As String,
                                     ByVal PI_FirstBlank As Boolean) As Integer
        Dim dt As DataTable = Nothing
        ' The subquery takes the minimum SEKOU_YMD from M01_KAZEI_BD for each KAZEI, and ISNULL
        ' turns no match into an empty string.
        Dim rtn As Integer = Read("SELECT KAZEI, KAZEI_RM, SIYO_KBN, ISNULL((SELECT MIN(B.SEKOU_YMD) FROM M01_KAZEI_BD AS B WHERE B.KAZEI = H.KAZEI), '') AS MinSEKOU " &
                                  "FROM M01_KAZEI_HD AS H WHERE ZEIBUN = @CD AND @KAISYA_CD = @KAISYA_CD ORDER BY KAZEI",
                                  PI_Zeibun, "課税区分マスタ", PI_Cbo, PI_FirstBlank, "KAZEI_RM", "KAZEI", dt, PO_ErrMsg)
        ReDim PO_Lst(If(dt Is Nothing, 0, dt.Rows.Count) - 1)
        For i As Integer = 0 To PO_Lst.Length - 1
            Dim r As DataRow = dt.Rows(i)
            PO_Lst(i) = New gtypFK07Kazei With {.KAZEI = r("KAZEI").ToString.Trim, .KAZEI_RM = r("KAZEI_RM").ToString, .SIYO_KBN = CInt(r("SIYO_KBN")), .MinSEKOU = r("MinSEKOU").ToString}
        Next
        Return rtn
    End Function

    ''' <summary>
    ''' Returns the code's position in the array, which is also the combo index when no blank first
    ''' entry was added, and one less than the combo index when it was.
    ''' </summary>
    Public Function FK07_GetDenkuIdx(ByRef PI_Lst() As gtypFK07Denku, ByVal PI_Cd As String, Optional ByVal PI_NotFound As Integer = -1) As Integer
        ' A Nothing array is replaced by an empty one, so it simply gives PI_NotFound.
        Return Idx(If(PI_Lst, {}).Select(Function(x) x.DENKU_CD), PI_Cd, PI_NotFound)
    End Function

    Public Function FK07_GetHaiHenIdx(ByRef PI_Lst() As gtypFK07HaiHen, ByVal PI_Cd As String, Optional ByVal PI_NotFound As Integer = -1) As Integer
        Return Idx(If(PI_Lst, {}).Select(Function(x) x.HAIHEN_CD), PI_Cd, PI_NotFound)
    End Function

    Public Function FK07_GetHinsyuIdx(ByRef PI_Lst() As gtypFK07Hinsyu, ByVal PI_Cd As String, Optional ByVal PI_NotFound As Integer = -1) As Integer
        Return Idx(If(PI_Lst, {}).Select(Function(x) x.HIN_SYU_CD), PI_Cd, PI_NotFound)
    End Function

    Public Function FK07_GetKazeiIdx(ByRef PI_Lst() As gtypFK07Kazei, ByVal PI_Cd As String, Optional ByVal PI_NotFound As Integer = -1) As Integer
        Return Idx(If(PI_Lst, {}).Select(Function(x) x.KAZEI), PI_Cd, PI_NotFound)
    End Function

    Private Function Idx(ByVal PI_Cds As IEnumerable(Of String), ByVal PI_Cd As String, ByVal PI_NotFound As Integer) As Integer
        ' The searched code is trimmed before comparing, so "01 " finds "01"; the comparison is
        ' case-sensitive, and the first match wins if a code appears twice.
        Dim i As Integer = PI_Cds.ToList.IndexOf(Trim(PI_Cd))
        Return If(i < 0, PI_NotFound, i)
    End Function

    Private Function Read(ByVal PI_Sql As String, ByVal PI_Cd As Object, ByVal PI_MstNm As String, ByVal PI_Cbo As Ctl_GcColorCombo, ByVal PI_FirstBlank As Boolean,
                          ByVal PI_TextCol As String, ByVal PI_TagCol As String, ByRef PO_Dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Dim rc As Com01Def.Com01Err = gcnnMain.ExecuteAdapterPrm(PI_Sql, ds, "@KAISYA_CD", gstrKaiCd, "@CD", PI_Cd)
        If rc < 0 Then
            ' The message names the master first, with the connection's error text on the next
            ' line.
            PO_ErrMsg = PI_MstNm & "の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        ' PO_Dt is assigned only on success, so on -255 the caller's table stays Nothing in every
        ' Set*Lst.
        PO_Dt = ds.Tables(0)
        If PI_Cbo IsNot Nothing Then
            ' Old items are removed each time, so repeated calls do not pile up entries.
            PI_Cbo.Items.Clear()
            ' With the blank entry, combo index i+1 matches array index i; without it, the two
            ' indexes are equal.
            If PI_FirstBlank Then PI_Cbo.AddList("", "")
            For Each r As DataRow In PO_Dt.Rows
                PI_Cbo.AddList(r(PI_TextCol).ToString, r(PI_TagCol).ToString.Trim)
            Next
        End If
        ' Returns 15, not an error code, when the master has no rows; the combo then holds only
        ' the optional blank entry.
        Return If(PO_Dt.Rows.Count = 0, 15, 0)
    End Function
End Module
