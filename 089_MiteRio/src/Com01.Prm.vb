''' <summary>Parameterised calls for FK01's own SQL: PI_Prm holds name/value pairs ("@KAISYA_CD", value, ...).</summary>
Partial Public Class Com01

    Public Function ExecuteAdapterPrm(ByVal PI_SqlStr As String, ByRef PO_Ds As DataSet, ParamArray PI_Prm() As Object) As Com01Def.Com01Err
        If Not SetPrm(PI_Prm) Then Return Com01Def.Com01Err.ChkErr
        Try
            Return Me.ExecuteAdapter(PI_SqlStr, PO_Ds, "")
        Finally
            m_cmd.Parameters.Clear()
        End Try
    End Function

    Public Function RunSqlPrm(ByVal PI_SqlStr As String, ByRef PO_UpLine As Integer, ParamArray PI_Prm() As Object) As Com01Def.Com01Err
        If Not SetPrm(PI_Prm) Then Return Com01Def.Com01Err.ChkErr
        Try
            Return Me.RunSql(PI_SqlStr, PO_UpLine)
        Finally
            m_cmd.Parameters.Clear()
        End Try
    End Function

    ' Opens first, so the SET LOCK_TIMEOUT that Open runs goes without the parameters.
    Private Function SetPrm(ByVal PI_Prm() As Object) As Boolean
        m_cmd.Parameters.Clear()
        If m_cnn.State <> ConnectionState.Open AndAlso m_cnString <> "" AndAlso Me.Open() <> Com01Def.Com01Err.Ok Then Return False
        For i As Integer = 0 To PI_Prm.Length - 2 Step 2
            m_cmd.Parameters.AddWithValue(CStr(PI_Prm(i)), If(PI_Prm(i + 1), DBNull.Value))
        Next
        Return True
    End Function

End Class
