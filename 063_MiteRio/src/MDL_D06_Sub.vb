''' <summary>The slip's e-document (WebReport ledger) calls of order entry.</summary>
Module MDL_D06_Sub

    Public Structure gtypWRAzureInfo
        Dim ST_USER As String
    End Structure
    Public m_WRAzureInfo As gtypWRAzureInfo

    ''' <summary>The ledger rows of the slip (CHOBO_ID, UP_FILE_NM, DW_FILE_NM, FILE_PATH) into PO_Ds. 0: normal, -1: error.</summary>
    Public Function GetWRChoboInfo(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String, ByVal PI_DataNo As Integer, ByVal PI_PgNm As String, ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String,
                                   ByVal PI_Kbn As String, ByVal PI_Opt As String) As Integer
        If gcnnWReport.ExecuteAdapterPrm("SELECT CHOBO_ID, UP_FILE_NM, DW_FILE_NM, FILE_PATH FROM WRTRN2 WHERE TKBN = @T AND PG_ID = @P AND DATA_NO = @D ORDER BY WRTRN2_NO DESC", PO_Ds,
                                         "@T", PI_TKbn, "@P", PI_PgId, "@D", CStr(PI_DataNo)) <> Com01Err.Ok Then PO_ErrMsg = gcnnWReport.ErrorMessage : Return -1
        Return 0
    End Function

    ''' <summary>Copies the first ledger file of PI_Ds into the folder PO_DirNm. 0: normal, -1: error.</summary>
    Public Function DownloadWRChobo(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String, ByVal PI_Ds As DataSet, ByRef PO_DirNm As String, ByRef PO_ErrMsg As String) As Integer
        Try
            Dim r As DataRow = PI_Ds.Tables(0).Rows(0)
            IO.File.Copy(r("FILE_PATH").ToString.Trim, IO.Path.Combine(PO_DirNm, r("DW_FILE_NM").ToString.Trim), True)
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message
            Return -1
        End Try
    End Function
End Module

Partial Class FRM_D06_001
    ''' <summary>Files the slip's attachment on the ledger (PI_Upload) or takes the slip off it; PO_Type: 1 uploaded, 3 removed.</summary>
    Private Sub SubWRUpdateDencho(ByVal PI_Data As gtypWRUploadData, ByVal PI_Upload As Boolean, ByRef PO_Type As Integer)
        Dim sErr As String = "", sUser As String = "", nNo As Integer
        If ConnectToWebReportDB(sErr) = 0 AndAlso GetWRNmFromFKToksk(PI_Data.TorihikiskCd, sUser, sErr) = 0 Then
            If PI_Upload Then
                If WRUploadProcess(PI_Data, 0, sUser, sErr, nNo) = 0 Then PO_Type = 1
            ElseIf gcnnWReport.RunSqlPrm("DELETE FROM WRTRN2 WHERE TKBN = @T AND PG_ID = @P AND DATA_NO = @D", 0, "@T", PI_Data.TKbn, "@P", PI_Data.PgId, "@D", PI_Data.DataNo) = Com01Err.Ok Then
                PO_Type = 3
            Else
                sErr = gcnnWReport.ErrorMessage
            End If
        End If
        If sErr <> "" Then MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
End Class
