''' <summary>Electronic-ledger (WebReport) upload: its own database, named by WebReport.udl beside the exe.</summary>
Public Module MDL_FK30_WebReport
    Public Structure gtypPgTableInfo
        Public PG_ID As String
        Public PG_NM As String
        Public Sub initiralize()
            PG_ID = "" : PG_NM = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Holds one slip's ledger data for WRUploadProcess. initialize sets every string to "" and
    ''' GokeiKin to 0.
    ''' </summary>
    Public Structure gtypWRUploadData
        Public TKbn, DataNo, DenNo, DenYmd, TorihikiskCd, TorihikiskNm1, TorihikiskNm2, FilePath, PgId, PgNm, Inpman As String
        Public GokeiKin As Decimal
        Public Sub initialize()
            TKbn = "" : DataNo = "" : DenNo = "" : DenYmd = "" : TorihikiskCd = "" : TorihikiskNm1 = "" : TorihikiskNm2 = "" : FilePath = "" : PgId = "" : PgNm = "" : Inpman = "" : GokeiKin = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Module-wide state, set only by GetC12Program.
    ''' </summary>
    Public m_PgTableInfo As gtypPgTableInfo
    ''' <summary>
    ''' The upload functions below all use this connection. ConnectToWebReportDB replaces it with a
    ''' new one, so it must succeed before they are called.
    ''' </summary>
    Public gcnnWReport As New Com01

    ''' <summary>The program's row of the program master into m_PgTableInfo.</summary>
    Public Function GetC12Program(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' A query error and a missing program both return -1 with the same message.
        If gcnnMain.ExecuteAdapterPrm("SELECT PG_ID, PG_NM FROM C12_PROGRAM WHERE KAISYA_CD = @K AND PG_ID = @P", ds, "@K", gstrKaiCd, "@P", PI_PgId) <> Com01Err.Ok OrElse ds.Tables(0).Rows.Count = 0 Then
            PO_ErrMsg = "プログラムマスタに[" & PI_PgId & "]がありません。" & gcnnMain.ErrorMessage
            Return -1
        End If
        m_PgTableInfo.PG_ID = ds.Tables(0).Rows(0)("PG_ID").ToString.Trim
        m_PgTableInfo.PG_NM = ds.Tables(0).Rows(0)("PG_NM").ToString.Trim
        Return 0
    End Function

    Public Function ConnectToWebReportDB(ByRef PO_ErrMsg As String) As Integer
        Dim udl As String = IO.Path.Combine(gstrExeDirNm, "WebReport.udl")
        gcnnWReport = New Com01
        ' The checks short-circuit in order: the .udl file must exist, then the connection string
        ' must load, then Open must succeed.
        If Not IO.File.Exists(udl) OrElse gcnnWReport.SetConnectionString("", udl) <> Com01Err.Ok OrElse gcnnWReport.Open() <> Com01Err.Ok Then
            PO_ErrMsg = "WebReportデータベースに接続できません。" & gcnnWReport.ErrorMessage
            Return -1
        End If
        Return 0
    End Function

    Public Function GetWRKeiyakuInfo(ByRef PO_ErrMsg As String) As Integer
        ' WRCount returns 0 only when the table has at least one row. An empty table and a query
        ' error both give -1.
        Return WRCount("SELECT COUNT(*) FROM WR_KEIYAKU", PO_ErrMsg)
    End Function

    Public Function GetWRAzureInfo(ByRef PO_ErrMsg As String) As Integer
        Return WRCount("SELECT COUNT(*) FROM WR_STORAGE", PO_ErrMsg)
    End Function

    ''' <summary>0 when the user is on the ledger, 15 when not, -1 on error.</summary>
    Public Function GetWRUser(ByVal PI_UserNm As String, ByRef PO_ErrMsg As String) As Integer
        ' A blank user name or "9" counts as not registered, and the database is not queried.
        If PI_UserNm.Trim = "" OrElse PI_UserNm.Trim = "9" Then Return 15
        Dim ds As New DataSet
        If gcnnWReport.ExecuteAdapterPrm("SELECT USER_NAME FROM WR_USER WHERE USER_NAME = @U", ds, "@U", PI_UserNm.Trim) <> Com01Err.Ok Then PO_ErrMsg = gcnnWReport.ErrorMessage : Return -1
        Return If(ds.Tables(0).Rows.Count > 0, 0, 15)
    End Function

    Public Function GetWRNmFromFKToksk(ByVal PI_TokskCd As String, ByRef PO_UserNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm("SELECT WR_USER_NAME FROM M32_TOKSK WHERE KAISYA_CD = @K AND TOKSK_CD = @T", ds, "@K", gstrKaiCd, "@T", PI_TokskCd.Trim) <> Com01Err.Ok Then PO_ErrMsg = gcnnMain.ErrorMessage : Return -1
        ' A missing customer row still returns 0, with PO_UserNm set to "".
        PO_UserNm = If(ds.Tables(0).Rows.Count > 0, ds.Tables(0).Rows(0)(0).ToString.Trim, "")
        Return 0
    End Function

    ''' <summary>The ledger row of the slip: PO_No is its number, a new one when the slip has none.</summary>
    Public Function ChoboRecordCheck(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String, ByVal PI_DataNo As String, ByVal PI_PgNm As String, ByVal PI_Inpman As String, ByRef PO_ErrMsg As String, ByRef PO_No As Integer) As Integer
        Dim ds As New DataSet
        ' A slip is keyed by TKBN, PG_ID and DATA_NO. ISNULL turns "no row yet" into 0.
        If gcnnWReport.ExecuteAdapterPrm("SELECT ISNULL(MAX(WRTRN2_NO), 0) FROM WRTRN2 WHERE TKBN = @T AND PG_ID = @P AND DATA_NO = @D", ds, "@T", PI_TKbn, "@P", PI_PgId, "@D", PI_DataNo) <> Com01Err.Ok Then PO_ErrMsg = gcnnWReport.ErrorMessage : Return -1
        PO_No = CInt(ds.Tables(0).Rows(0)(0))
        ' A nonzero number means the slip already has a ledger row, and that row is reused.
        If PO_No <> 0 Then Return 0
        ' The insert does not set WRTRN2_NO. The recursive call then reads the number back through
        ' the same MAX query.
        If gcnnWReport.RunSqlPrm("INSERT INTO WRTRN2 (TKBN, USER_NAME, PG_ID, PG_NM, DATA_NO, INPMAN) VALUES (@T, @U, @P, @N, @D, @I)", 0, "@T", PI_TKbn, "@U", PI_UserNm, "@P", PI_PgId, "@N", PI_PgNm, "@D", PI_DataNo, "@I", PI_Inpman) <> Com01Err.Ok Then PO_ErrMsg = gcnnWReport.ErrorMessage : Return -1
        Return ChoboRecordCheck(PI_TKbn, PI_UserNm, PI_PgId, PI_DataNo, PI_PgNm, PI_Inpman, PO_ErrMsg, PO_No)
    End Function

    Public Function WRUploadProcess(ByVal PI_Data As gtypWRUploadData, ByVal PI_Mode As Integer, ByVal PI_UserNm As String, ByRef PO_ErrMsg As String, ByRef PO_No As Integer) As Integer
        ' Makes sure the ledger row exists and sets PO_No to its number before the update uses it.
        If ChoboRecordCheck(PI_Data.TKbn, PI_UserNm, PI_Data.PgId, PI_Data.DataNo, PI_Data.PgNm, PI_Data.Inpman, PO_ErrMsg, PO_No) <> 0 Then Return -1
        ' Each upload overwrites the slip's number, date, partner, file path and total on that
        ' row.
        If gcnnWReport.RunSqlPrm("UPDATE WRTRN2 SET DEN_NO = @N, DEN_YMD = @Y, TORIHIKISK_CD = @C, TORIHIKISK_NM1 = @M1, TORIHIKISK_NM2 = @M2, FILE_PATH = @F, GOKEI_KIN = @G WHERE WRTRN2_NO = @W", 0,
            "@N", PI_Data.DenNo, "@Y", PI_Data.DenYmd, "@C", PI_Data.TorihikiskCd, "@M1", PI_Data.TorihikiskNm1, "@M2", PI_Data.TorihikiskNm2, "@F", PI_Data.FilePath, "@G", PI_Data.GokeiKin, "@W", PO_No) <> Com01Err.Ok Then PO_ErrMsg = gcnnWReport.ErrorMessage : Return -1
        Return 0
    End Function

    Private Function WRCount(ByVal PI_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        If gcnnWReport.ExecuteAdapterPrm(PI_Sql, ds) <> Com01Err.Ok Then PO_ErrMsg = gcnnWReport.ErrorMessage : Return -1
        ' The first cell of the COUNT(*) result gives the row count: above zero returns 0,
        ' otherwise -1.
        Return If(CInt(ds.Tables(0).Rows(0)(0)) > 0, 0, -1)
    End Function
End Module
