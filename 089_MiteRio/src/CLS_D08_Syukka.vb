''' <summary>出荷データ (D08_SYUKKA): one row per shipped order line, numbered by SYUKKA_DATA_NO (DEN_BNR_CD "B").</summary>
Public Class CLS_D08_Syukka
    Private Const C_COLS As String = "KAISYA_CD, SYUKKA_DATA_NO, JDATA_NO, JYU_NO, JMEI_SEQ, SYUKKA_SUR, START_YMD, HAIT_YMD, TOKSK_CD, GENBA_CD, SIME_TYPE, DENKU_CD, " &
        "SOUKO_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, SIRSK_CD, HAIT_KBN, HENK_KBN, HOSYO_NISSU, IDLE_VALID_FL, TANKA, GENTANKA, INPMAN"
    ''' <summary>
    ''' The constructor sets this and never lets it be Nothing; every read, write and transaction
    ''' call goes through it.
    ''' </summary>
    Private m_Com01 As Com01
    ''' <summary>
    ''' Only GetDenpyoLst reads this filter; a bound of 0 means that side is open.
    ''' </summary>
    Public m_Joken As gtypSearch

    Public Structure gtypSyukka
        Public KAISYA_CD, JYU_NO, START_YMD, HAIT_YMD, TOKSK_CD, GENBA_CD, DENKU_CD, SOUKO_CD, HIN_CD, HIN_NM1, KIKAKU, HIN_SYU_CD, SIRSK_CD, HAIT_KBN, HENK_KBN As String
        Public SYUKKA_DATA_NO, JDATA_NO, JMEI_SEQ, HOSYO_NISSU As Integer
        Public SYUKKA_SUR, TANKA, GENTANKA As Decimal
        Public SIME_TYPE As genmSimeType
        Public IDLE_VALID_FL As genmIdleValidKbn
        Public M62_HIN_SYU_BNR As genmHinSyuBnr
        Public M62_HIN_SYU_RM As String
        Public JyuHd As CLS_D06_Jyu.gtypJyuHd
        Public JyuBd As CLS_D06_Jyu.gtypJyuBd
        ''' <summary>
        ''' Empties the strings so the later Trim calls and SQL parameters see "" rather than
        ''' Nothing; M62_HIN_SYU_RM, JyuHd and JyuBd are left as they are.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = "" : JYU_NO = "" : START_YMD = "" : HAIT_YMD = "" : TOKSK_CD = "" : GENBA_CD = "" : DENKU_CD = "" : SOUKO_CD = "" : HIN_CD = "" : HIN_NM1 = "" : KIKAKU = ""
            HIN_SYU_CD = "" : SIRSK_CD = "" : HAIT_KBN = "" : HENK_KBN = "" : SYUKKA_DATA_NO = 0 : JDATA_NO = 0 : JMEI_SEQ = 0 : HOSYO_NISSU = 0
            SYUKKA_SUR = 0 : TANKA = 0 : GENTANKA = 0 : SIME_TYPE = 0 : IDLE_VALID_FL = 0 : M62_HIN_SYU_BNR = 0
        End Sub
    End Structure

    Public Structure gtypSearch
        ''' <summary>
        ''' An inclusive JDATA_NO range for GetDenpyoLst; 0 on either side disables that bound.
        ''' </summary>
        Public JDataNo_Fr, JDataNo_To As Integer
        Public Sub Initialize()
            JDataNo_Fr = 0 : JDataNo_To = 0
        End Sub
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D08_Syukka初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
        ' Starts with both bounds at 0, so GetDenpyoLst reads every shipment of the company until
        ' the caller narrows m_Joken.
        m_Joken.Initialize()
    End Sub

    ''' <summary>Reads the shipments of the orders in m_Joken. 0: found, 15: none, else error.</summary>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypSyukka), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' The Case Else and Catch paths leave this value, so every read or conversion failure
        ' returns -255.
        GetDenpyoLst = -255
        Try
            PO_ErrMsg = ""
            ' The list is cleared first, so a "none" result returns it empty.
            PO_DataList.Clear()
            ' The LEFT JOIN keeps shipments whose HIN_SYU_CD has no M62_HIN_SYU row, and ISNULL
            ' gives those rows M62_HIN_SYU_BNR 0.
            Dim sql As String = "SELECT S.*, ISNULL(M62.HIN_SYU_BNR, 0) AS M62_HIN_SYU_BNR FROM D08_SYUKKA AS S " &
                                "LEFT JOIN M62_HIN_SYU AS M62 ON M62.KAISYA_CD = S.KAISYA_CD AND M62.HIN_SYU_CD = S.HIN_SYU_CD WHERE S.KAISYA_CD = @KAISYA_CD "
            ' With Fr 100 and To 0, only "JDATA_NO >= @FR" is appended and every order from 100
            ' upward is read. @FR and @TO are passed even when the SQL does not use them.
            If m_Joken.JDataNo_Fr <> 0 Then sql &= "AND S.JDATA_NO >= @FR "
            If m_Joken.JDataNo_To <> 0 Then sql &= "AND S.JDATA_NO <= @TO "
            ' Rows come back grouped by order, then by order line, then by shipment number.
            Select Case m_Com01.ExecuteAdapterPrm(sql & "ORDER BY S.JDATA_NO, S.JMEI_SEQ, S.SYUKKA_DATA_NO", ds, "@KAISYA_CD", gstrKaiCd, "@FR", m_Joken.JDataNo_Fr, "@TO", m_Joken.JDataNo_To)
                Case Com01Err.Ok
                ' An Inv result from Com01 is passed through unchanged, just like the empty table
                ' below.
                Case Com01Err.Inv : Return Com01Err.Inv
                Case Else : PO_ErrMsg = "出荷データの読み込みに失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Exit Function
            End Select
            If ds.Tables(0).Rows.Count = 0 Then Return Com01Err.Inv
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim s As New gtypSyukka
                s.Initialize()
                ' CStr and CInt throw on a DBNull column; the Catch turns that into -255 with a
                ' message.
                s.KAISYA_CD = CStr(dr("KAISYA_CD")).Trim : s.SYUKKA_DATA_NO = CInt(dr("SYUKKA_DATA_NO")) : s.JDATA_NO = CInt(dr("JDATA_NO")) : s.JYU_NO = CStr(dr("JYU_NO")).Trim
                s.JMEI_SEQ = CInt(dr("JMEI_SEQ")) : s.SYUKKA_SUR = CDec(dr("SYUKKA_SUR")) : s.START_YMD = CStr(dr("START_YMD")).Trim : s.HAIT_YMD = CStr(dr("HAIT_YMD")).Trim
                s.TOKSK_CD = CStr(dr("TOKSK_CD")).Trim : s.GENBA_CD = CStr(dr("GENBA_CD")).Trim : s.SIME_TYPE = CInt(dr("SIME_TYPE")) : s.DENKU_CD = CStr(dr("DENKU_CD")).Trim
                s.SOUKO_CD = CStr(dr("SOUKO_CD")).Trim : s.HIN_CD = CStr(dr("HIN_CD")).Trim : s.HIN_NM1 = CStr(dr("HIN_NM1")).Trim : s.KIKAKU = CStr(dr("KIKAKU")).Trim
                s.HIN_SYU_CD = CStr(dr("HIN_SYU_CD")).Trim : s.SIRSK_CD = CStr(dr("SIRSK_CD")).Trim : s.HAIT_KBN = CStr(dr("HAIT_KBN")).Trim : s.HENK_KBN = CStr(dr("HENK_KBN")).Trim
                s.HOSYO_NISSU = CInt(dr("HOSYO_NISSU")) : s.IDLE_VALID_FL = CInt(dr("IDLE_VALID_FL")) : s.TANKA = CDec(dr("TANKA")) : s.GENTANKA = CDec(dr("GENTANKA"))
                ' This value cannot be DBNull because of the ISNULL in the query.
                s.M62_HIN_SYU_BNR = CInt(dr("M62_HIN_SYU_BNR"))
                PO_DataList.Add(s)
            Next
            Return 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the failure
            ' was caught.
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every exit path, including the early Returns.
            ds.Dispose()
        End Try
    End Function

    Public Function Insert_D08_SYUKKA(ByRef PI_Struct As gtypSyukka, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' CNTER starts at 0. The caller must supply SYUKKA_DATA_NO; this code does not assign it.
        Return Run("INSERT INTO D08_SYUKKA (" & C_COLS & ", MNT_YMD, CNTER) VALUES (@" & C_COLS.Replace(", ", ", @") & ", @MNT_YMD, 0)", "出荷データの追加", PI_Struct, PI_MntYmd, PO_ErrMsg)
    End Function

    Public Function Update_D08_SYUKKA(ByRef PI_Struct As gtypSyukka, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        ' Skip(2) leaves "JDATA_NO = @JDATA_NO, JYU_NO = @JYU_NO, …". CNTER is bumped, and Run's
        ' one-row check makes a missing key fail with -255.
        Return Run("UPDATE D08_SYUKKA SET " & String.Join(", ", C_COLS.Split({", "}, StringSplitOptions.None).Skip(2).Select(Function(c) c & " = @" & c)) &
                   ", MNT_YMD = @MNT_YMD, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND SYUKKA_DATA_NO = @SYUKKA_DATA_NO", "出荷データの更新", PI_Struct, PI_MntYmd, PO_ErrMsg)
    End Function

    ''' <summary>Cancels the order's shipment: locks the order on PI_Cnter, deletes the sales slips in PI_UriLst (when PI_UriDel), the shipments and their
    ''' stock postings, and marks the lines and the order unshipped.</summary>
    Public Function SyukkaTorikesiProc(ByRef PI_JyuHd As CLS_D06_Jyu.gtypJyuHd, ByVal PI_Cnter As Integer, ByRef PI_UriLst As List(Of CLS_D11_Uri.gtypUriHd), ByVal PI_UriDel As Boolean,
                                       ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' This flag is True only while this method owns an open transaction, so Finally rolls back
        ' on every exit that happens before Commit.
        Dim bRollBack As Boolean = False
        SyukkaTorikesiProc = -255
        Try
            PO_ErrMsg = ""
            ' When PI_CanCommit is False, the caller owns the transaction, and this method neither
            ' commits nor rolls back.
            If PI_CanCommit Then
                If m_Com01.BeginTrans <> Com01Err.Ok Then PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Function
                bRollBack = True
            End If
            ' PI_Cnter is the CNTER the caller holds for the order header, and it is handed to
            ' Lock_D06_JYU_HD. Deletion starts only if the lock returns 0.
            Dim iRetc As Integer = New CLS_D06_Jyu(m_Com01).Lock_D06_JYU_HD(PI_JyuHd.KAISYA_CD, PI_JyuHd.JDATA_NO, PO_ErrMsg, PI_Cnter)
            ' When PI_UriDel is False, Nothing is passed, so DeleteSyukka leaves the sales slips
            ' alone.
            If iRetc = 0 Then iRetc = DeleteSyukka(New CLS_D11_Uri(m_Com01), PI_JyuHd.KAISYA_CD, PI_JyuHd.JDATA_NO, If(PI_UriDel, PI_UriLst, Nothing), PI_MntYmd, PO_ErrMsg)
            ' -100 and -150 from the lock or the deletion reach the caller as they are; every
            ' other nonzero code becomes -255.
            If iRetc <> 0 Then SyukkaTorikesiProc = If(iRetc = -100 OrElse iRetc = -150, iRetc, -255) : Exit Function
            Dim n As Integer
            ' The lines are reset before the header. Both updates bump CNTER, so a CNTER read
            ' before this call is out of date afterwards.
            For Each sql As String In {"UPDATE D07_JYU_BD SET SYUKKA_FL = @MI, MNT_YMD = @MNT_YMD, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO",
                                       "UPDATE D06_JYU_HD SET SYUKKA_ALL_FL = 0, MNT_YMD = @MNT_YMD, CNTER = CNTER + 1 WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO"}
                ' Both statements share one parameter set, and the header update ignores @MI. The
                ' row count n is not checked, so zero rows updated still counts as success.
                If m_Com01.RunSqlPrm(sql, n, "@MI", CInt(genmSyukkaFl.Mi), "@MNT_YMD", PI_MntYmd, "@KAISYA_CD", PI_JyuHd.KAISYA_CD, "@JDATA_NO", PI_JyuHd.JDATA_NO) <> Com01Err.Ok Then
                    PO_ErrMsg = "受注データの更新に失敗しました。" & vbCrLf & m_Com01.ErrorMessage : Exit Function
                End If
            Next
            ' Clearing the flag keeps Finally from rolling back work that has been committed.
            If PI_CanCommit Then m_Com01.Commit() : bRollBack = False
            Return 0
        Catch ex As Exception
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & oSf.GetMethod.ReflectedType.ToString & vbCrLf & oSf.GetMethod.Name
        Finally
            If bRollBack Then m_Com01.RollBack()
        End Try
    End Function

    ''' <summary>Within the caller's transaction: deletes the sales slips in PI_UriLst (Nothing: none), then the order's shipments and their stock postings (R31 rows of the order with their SYUKKA_DATA_NO).</summary>
    Friend Function DeleteSyukka(ByRef PI_clsUri As CLS_D11_Uri, ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PI_UriLst As List(Of CLS_D11_Uri.gtypUriHd),
                                 ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Nothing skips sales deletion entirely.
        If PI_UriLst IsNot Nothing Then
            For ii As Integer = 0 To PI_UriLst.Count - 1
                Dim uri As CLS_D11_Uri.gtypUriHd = PI_UriLst(ii)
                Dim iRetc As Integer = PI_clsUri.DeleteOneDenpyo(uri, PI_MntYmd, False, PO_ErrMsg)
                ' The first failing slip stops the loop, and the slips already deleted are left
                ' for the caller's transaction to roll back.
                If iRetc <> 0 Then Return iRetc
            Next
        End If
        Dim n As Integer
        ' The R31 delete must run first, because its subquery finds the order's SYUKKA_DATA_NO
        ' values in D08_SYUKKA; deleting D08 first would leave those stock postings in place.
        For Each sql As String In {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @KAISYA_CD AND DATA_NO = @JDATA_NO AND SYUKKA_DATA_NO IN (SELECT SYUKKA_DATA_NO FROM D08_SYUKKA WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO)",
                                   "DELETE FROM D08_SYUKKA WHERE KAISYA_CD = @KAISYA_CD AND JDATA_NO = @JDATA_NO"}
            ' The row count is ignored, so an order with no shipments still returns 0.
            If m_Com01.RunSqlPrm(sql, n, "@KAISYA_CD", PI_KaisyaCd, "@JDATA_NO", PI_JDataNo) <> Com01Err.Ok Then
                PO_ErrMsg = "出荷データの削除に失敗しました。" & vbCrLf & "(受注データNo[" & PI_JDataNo & "])" & vbCrLf & m_Com01.ErrorMessage : Return -255
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Binds every shipment field by name, and each statement uses only the names it mentions.
    ''' INPMAN comes from gstrInpMan and not from the structure. Success needs Com01 Ok and exactly
    ''' one affected row.
    ''' </summary>
    Private Function Run(ByVal PI_Sql As String, ByVal PI_What As String, ByRef s As gtypSyukka, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim n As Integer
        If m_Com01.RunSqlPrm(PI_Sql, n, "@KAISYA_CD", s.KAISYA_CD, "@SYUKKA_DATA_NO", s.SYUKKA_DATA_NO, "@JDATA_NO", s.JDATA_NO, "@JYU_NO", s.JYU_NO, "@JMEI_SEQ", s.JMEI_SEQ,
                             "@SYUKKA_SUR", s.SYUKKA_SUR, "@START_YMD", s.START_YMD, "@HAIT_YMD", s.HAIT_YMD, "@TOKSK_CD", s.TOKSK_CD, "@GENBA_CD", s.GENBA_CD,
                             "@SIME_TYPE", CInt(s.SIME_TYPE), "@DENKU_CD", s.DENKU_CD, "@SOUKO_CD", s.SOUKO_CD, "@HIN_CD", s.HIN_CD, "@HIN_NM1", s.HIN_NM1, "@KIKAKU", s.KIKAKU,
                             "@HIN_SYU_CD", s.HIN_SYU_CD, "@SIRSK_CD", s.SIRSK_CD, "@HAIT_KBN", s.HAIT_KBN, "@HENK_KBN", s.HENK_KBN, "@HOSYO_NISSU", s.HOSYO_NISSU,
                             "@IDLE_VALID_FL", CInt(s.IDLE_VALID_FL), "@TANKA", s.TANKA, "@GENTANKA", s.GENTANKA, "@INPMAN", gstrInpMan, "@MNT_YMD", PI_MntYmd) = Com01Err.Ok AndAlso n = 1 Then Return 0
        ' The message combines the action (add or update) with the shipment number, so the caller
        ' can report which row failed.
        PO_ErrMsg = PI_What & "に失敗しました。" & vbCrLf & "(出荷データNo[" & s.SYUKKA_DATA_NO & "])" & vbCrLf & m_Com01.ErrorMessage
        Return -255
    End Function
End Class
