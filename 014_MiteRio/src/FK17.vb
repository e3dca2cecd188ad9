' Looks up billing-party and payee names, and loads or deletes the scheduled collection rows
' (R13_KAISYU_YOTEI) and scheduled payment rows (R23_KESAI_YOTEI) for one party. Every query is
' also restricted to the company code in gstrKaiCd. Each function builds its SQL text and runs it
' through gcnnMain, using ExecuteAdapter for reads and RunSql for deletes. Results come back
' through ByRef outputs and an Integer that starts at -255 and becomes 0 only when the statement
' gave no negative result. GetSeqskNm returns the NYUKIN_GRP_KBN value that GetKaisyuData filters
' on when it is given a non-blank group.
Option Strict Off
Option Explicit On

Public Module FK17

    '   機能      : 請求先名の取得()
    '   返り値    : 0=OK,0以外=error
    '   機能説明  : 請求先名を返す
    '   備考      : 
    Public Function GetSeqskNm(ByVal PI_SeqskCd As String, _
                               ByRef PO_SeqskNm As String, _
                               ByRef PO_NyukinGrpKbn As String, _
                               ByRef PO_ErrMsg As String _
                               ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        ' -255 remains the result on every exit that skips the final assignment: the Exit Try
        ' after a failed query and the Catch.
        Dim intRet As Integer = -255

        Try
            ' Outputs are cleared first, so a caller sees empty strings on every failure path. A
            ' missing master row also leaves them empty but still returns 0.
            PO_ErrMsg = ""
            PO_SeqskNm = ""
            PO_NyukinGrpKbn = ""
            strSQL.Length = 0
            strSQL.Append("SELECT TOKSK_NM1, TOKSK_NM2, NYUKIN_GRP_KBN FROM M32_TOKSK ")
            strSQL.Append("WHERE ")
            ' Replace doubles each single quote so the code stays one SQL literal, e.g. O'K is
            ' written as 'O''K'.
            strSQL.Append(" TOKSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            strSQL.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New DataSet
            ' Only a negative ExecuteAdapter result counts as failure. Exit Try still runs the
            ' Finally block, so the DataSet is disposed either way.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                PO_ErrMsg = "請求先名の取得に失敗しました"
                Exit Try
            End If

            ' Only the first row is read.
            If ds.Tables(0).Rows.Count > 0 Then
                ' The two name parts are joined by one space: NM1 "ABC" and NM2 "Shop" give "ABC
                ' Shop", and an empty NM2 leaves a trailing space.
                PO_SeqskNm = ds.Tables(0).Rows(0).Item("TOKSK_NM1").ToString & " " & _
                             ds.Tables(0).Rows(0).Item("TOKSK_NM2").ToString
                PO_NyukinGrpKbn = ds.Tables(0).Rows(0).Item("NYUKIN_GRP_KBN").ToString
            End If

            intRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function, so the message ends, after a blank
            ' line, with the module's type name and then the function name.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        Finally
            ' Errors from disposal are swallowed so they cannot replace the return value or the
            ' message already set.
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet

    End Function

    '   機能      : 回収予定データの取得
    '   返り値    : 0=OK,0以外=error
    '   機能説明  : 
    '   備考      : 
    Public Function GetKaisyuData(ByVal PI_SeqskCd As String, _
                                  ByVal PI_NyukinGrpKbn As String, _
                                  ByRef PO_ds As DataSet, _
                                  ByRef PO_ErrMsg As String _
                                  ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.Length = 0
            strSQL.Append("SELECT YOTE.*, ")
            ' The LEFT JOIN keeps schedule rows that have no sales header, and IsNull turns their
            ' missing slip number into 0.
            strSQL.Append(" IsNull(H.DEN_NO, 0) AS DEN_NO, ")
            ' Each genmKaisyuSyuFl member is written into the SQL as its numeric value and mapped
            ' to a display label. Any other stored value, NULL included, falls to the ELSE label.
            strSQL.Append(" CASE YOTE.KAISYU_SYU_FL WHEN " & genmKaisyuSyuFl.Furikomi & " THEN '振込' " & _
                          "WHEN " & genmKaisyuSyuFl.Genkin & " THEN '現金' " & _
                          "WHEN " & genmKaisyuSyuFl.Tegata & " THEN '手形' " & _
                          "WHEN " & genmKaisyuSyuFl.KogitteFl & " THEN '小切手' " & _
                          "WHEN " & genmKaisyuSyuFl.Kuchibari & " THEN '口振' " & _
                          "ELSE '指定無し' " & _
                          "END AS KAISYU_SYU_NM ")

            ' Fixed zeros give this result the UTI_KAIK_KIN and UTI_MIHA_KIN columns that
            ' GetKesaiData reads from its schedule table.
            strSQL.Append(" , 0 AS UTI_KAIK_KIN ")
            strSQL.Append(" , 0 AS UTI_MIHA_KIN ")

            ' A non-blank group turns on group mode, which adds three pieces: the SEQSK_RM column,
            ' the M32 join and the group filter. All three tests must stay in step, or the SQL
            ' names an alias that is not joined. A Nothing group throws here and ends in the Catch
            ' with -255.
            If PI_NyukinGrpKbn.Trim <> "" Then
                strSQL.Append(" , IsNull(M32.TOKSK_RM,'') AS SEQSK_RM ")
            End If

            strSQL.Append("FROM ")
            strSQL.Append(" R13_KAISYU_YOTEI AS YOTE ")
            strSQL.Append(" LEFT JOIN D11_URI_HD AS H ON ")
            strSQL.Append(" H.DATA_NO = YOTE.DATA_NO AND H.KAISYA_CD = YOTE.KAISYA_CD ")

            If PI_NyukinGrpKbn.Trim <> "" Then
                strSQL.Append(" LEFT JOIN M32_TOKSK AS M32 ON ")
                strSQL.Append("  M32.TOKSK_CD = YOTE.SEQSK_CD AND M32.KAISYA_CD = YOTE.KAISYA_CD ")
            End If

            strSQL.Append("WHERE ")
            If PI_NyukinGrpKbn.Trim <> "" Then
                ' In group mode PI_SeqskCd is ignored, and rows for every billing code whose
                ' master carries this group are returned. A schedule row with no matching M32 row
                ' is dropped, because this WHERE test rejects the NULLs the LEFT JOIN produces.
                strSQL.Append(" M32.NYUKIN_GRP_KBN = '" & Replace(PI_NyukinGrpKbn, "'", "''") & "' AND ")
            Else
                strSQL.Append(" YOTE.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            End If
            strSQL.Append(" YOTE.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Rows are ordered newest closing date first, then highest data number, then
            ' collection type ascending.
            strSQL.Append("ORDER BY YOTE.SIME_YMD DESC, YOTE.DATA_NO DESC, YOTE.KAISYU_SYU_FL ASC ")

            ' Any DataSet the caller passed in is disposed and replaced, so the caller must not
            ' reuse the old object. On failure PO_ds still refers to the new DataSet. The caller
            ' owns the result, since nothing here disposes it.
            If IsNothing(PO_ds) = False Then
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "回収予定データの読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intRet

    End Function

    '   機能      : 回収予定データの削除
    '   返り値    : 0=OK,0以外=error
    '   機能説明  : 
    '   備考      : 
    Public Function DeleteKaisyuData(ByVal PI_SeqskCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_SimeYmd As String, _
                                     ByVal PI_KaisyuYmd As String, _
                                     ByVal PI_KaisyuSyuFl As genmKaisyuSyuFl, _
                                     ByRef PO_ErrMsg As String _
                                    ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.Append("DELETE FROM R13_KAISYU_YOTEI ")
            strSQL.Append("WHERE ")
            ' A row is removed only when all six columns match: billing code, data number, closing
            ' date, collection date, collection type and company.
            strSQL.Append(" SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            ' DATA_NO and KAISYU_SYU_FL are written unquoted. The enum argument becomes its
            ' underlying integer in the text.
            strSQL.Append(" DATA_NO = " & PI_DataNo & " AND ")
            strSQL.Append(" SIME_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND ")
            strSQL.Append(" KAISYU_YMD = '" & Replace(PI_KaisyuYmd, "'", "''") & "' AND ")
            strSQL.Append(" KAISYU_SYU_FL = " & PI_KaisyuSyuFl & " AND ")
            strSQL.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Only a negative RunSql result is reported as failure.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "回収予定データの削除に失敗しました"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intRet

    End Function
    '   AD2 2012/03/29
    '   機能      : 支払先名の取得()
    '   返り値    : 0=OK,0以外=error
    '   機能説明  : 支払先名を返す
    '   備考      : 
    Public Function GetSihskNm(ByVal PI_SihskCd As String, _
                               ByRef PO_SihskNm As String, _
                               ByRef PO_ErrMsg As String _
                               ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            PO_SihskNm = ""
            strSQL.Length = 0
            ' This follows the same pattern as GetSeqskNm against M42_SIRSK, but it has no group
            ' value to return. The two name parts are joined with a space in the same way.
            strSQL.Append("SELECT SIRSK_NM1, SIRSK_NM2 FROM M42_SIRSK ")
            strSQL.Append("WHERE ")
            strSQL.Append(" SIRSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            strSQL.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ds = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                PO_ErrMsg = "支払先名の取得に失敗しました"
                Exit Try
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                PO_SihskNm = ds.Tables(0).Rows(0).Item("SIRSK_NM1").ToString & " " & _
                             ds.Tables(0).Rows(0).Item("SIRSK_NM2").ToString
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        Finally
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet

    End Function

    '   AD2 2012/03/29
    '   機能      : 支払予定データの取得
    '   返り値    : 0=OK,0以外=error
    '   機能説明  : 
    '   備考      : 
    Public Function GetKesaiData(ByVal PI_SihskCd As String, _
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String _
                                 ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' This mirrors GetKaisyuData for R23_KESAI_YOTEI, using D31_SIR_HD as the header
            ' table. It has no group mode, and it takes the two amount columns from the schedule
            ' row instead of zeros.
            strSQL.Append("SELECT YOTE.*, ")
            strSQL.Append(" IsNull(H.DEN_NO, 0) AS DEN_NO, ")
            ' The payment schedule also stores its type in KAISYU_SYU_FL, so it maps to the same
            ' labels and the same ELSE fallback.
            strSQL.Append(" CASE YOTE.KAISYU_SYU_FL WHEN " & genmKaisyuSyuFl.Furikomi & " THEN '振込' " & _
                          "WHEN " & genmKaisyuSyuFl.Genkin & " THEN '現金' " & _
                          "WHEN " & genmKaisyuSyuFl.Tegata & " THEN '手形' " & _
                          "WHEN " & genmKaisyuSyuFl.KogitteFl & " THEN '小切手' " & _
                          "WHEN " & genmKaisyuSyuFl.Kuchibari & " THEN '口振' " & _
                          "ELSE '指定無し' " & _
                          "END AS KAISYU_SYU_NM ")

            strSQL.Append(" , YOTE.UTI_KAIK_KIN ")
            strSQL.Append(" , YOTE.UTI_MIHA_KIN ")

            strSQL.Append("FROM ")
            strSQL.Append(" R23_KESAI_YOTEI AS YOTE ")
            strSQL.Append(" LEFT JOIN D31_SIR_HD AS H ON ")
            strSQL.Append(" H.DATA_NO = YOTE.DATA_NO AND H.KAISYA_CD = YOTE.KAISYA_CD ")

            strSQL.Append("WHERE ")
            strSQL.Append(" YOTE.SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            strSQL.Append(" YOTE.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.Append("ORDER BY YOTE.SIME_YMD DESC, YOTE.DATA_NO DESC, YOTE.KAISYU_SYU_FL ASC ")

            ' The caller's previous DataSet is disposed here too, and the caller owns the new one.
            If IsNothing(PO_ds) = False Then
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "支払予定データの読み込みに失敗しました"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intRet

    End Function

    '   AD2 2012/03/29
    '   機能      : 支払予定データの削除
    '   返り値    : 0=OK,0以外=error
    '   機能説明  : 
    '   備考      : 
    Public Function DeleteKesaiData(ByVal PI_SihskCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_SimeYmd As String, _
                                     ByVal PI_KaisyuYmd As String, _
                                     ByVal PI_KaisyuSyuFl As genmKaisyuSyuFl, _
                                     ByRef PO_ErrMsg As String _
                                    ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.Append("DELETE FROM R23_KESAI_YOTEI ")
            strSQL.Append("WHERE ")
            ' The key mirrors DeleteKaisyuData with SIHSK_CD in place of SEQSK_CD. The date and
            ' type arguments keep their collection-side names but match this table's KAISYU_YMD
            ' and KAISYU_SYU_FL columns.
            strSQL.Append(" SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND ")
            strSQL.Append(" DATA_NO = " & PI_DataNo & " AND ")
            strSQL.Append(" SIME_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND ")
            strSQL.Append(" KAISYU_YMD = '" & Replace(PI_KaisyuYmd, "'", "''") & "' AND ")
            strSQL.Append(" KAISYU_SYU_FL = " & PI_KaisyuSyuFl & " AND ")
            strSQL.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")


            ' As in the other delete, only a negative RunSql result sets the message and leaves
            ' -255.
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "支払予定データの削除に失敗しました"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetMethod.Name
        End Try

        Return intRet

    End Function

End Module
