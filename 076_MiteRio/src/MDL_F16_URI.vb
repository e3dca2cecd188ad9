' Loads sales slip headers into a DataSet for a search list, filtered by the search conditions
' held in SearchState.m_Joken. ReadUri first runs Read_M62_HIN_SYU and stops if it fails, then
' builds one SQL query that joins each header to one body line and to several master tables. It
' stores the resulting table in SearchState.m_tblShow for other code to use. Each function returns
' 0 on success and -255 on failure, with the reason put in PO_ErrMsg.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports GrapeCity.Spreadsheet.Win
Module MDL_F16_URI
#Region "データ読み込み"
    Public Function ReadUri(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder()

        ' -255 stays the result on every early exit and on any exception; only the Return 0 at the
        ' end reports success.
        ReadUri = -255
        Try
            Dim strHIN_SYU As String = ""
            ' The sales query runs only if this product type master read succeeds; otherwise
            ' PO_ErrMsg already holds that read's message and -255 is returned.
            If Read_M62_HIN_SYU(strHIN_SYU, PO_ErrMsg) < 0 Then
                Exit Try
            End If


            ' Clears any message left by the master read so a later failure reports only its own
            ' text.
            PO_ErrMsg = ""


            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("  H.JIGYOU_CD AS DEN_JIGYOU_CD ")
            strSQL.AppendLine(" , (CASE WHEN H.IMPORT_FL = 1 THEN '■' ELSE '' END) AS IMPORT_FL_NM ")
            strSQL.AppendLine(" , (CASE WHEN H.KEIZOKU_FL = 1 THEN '■' ELSE '' END) AS KEIZOKU_FL_NM ")
            strSQL.AppendLine(" , (CASE WHEN H.KENSYU_DATA_NO <> 0 THEN '■' ELSE '' END) AS KENSYU_NO_NM ")
            strSQL.AppendLine(" , B.HIN_NM1 AS HIN_NM_LINE_1 ")
            ' IsNull gives blank names, a 0 flag and a usage class of 1 when the joined master or
            ' subquery row is missing, so the grid never receives NULL for these columns.
            strSQL.AppendLine(" , IsNull(M29.TAN_RM, '') AS TAN_RM ")
            strSQL.AppendLine(" , IsNull(M29_INP.TAN_RM, '') AS INPMAN_RM ")
            strSQL.AppendLine(" , IsNull(SYUKKA_IKKATU.RENT_IKKATU, 0) AS RENT_IKKATU ")
            strSQL.AppendLine(" , IsNull(M33.SIYO_KBN, 1) AS GENBA_SIYO_KBN ")
            strSQL.AppendLine(" , IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM")
            strSQL.AppendLine(" , IsNull(M32.SIYO_KBN, 1) AS TORI_SIYO_KBN ")
            ' The trailing * adds every column of every joined table after the computed aliases.
            strSQL.AppendLine(" , * ")

            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B ON  ")
            strSQL.AppendLine(" B.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND ((H.DEN_NO <> " & FKDef.genmDenMishou & " AND B.LINE_NO = 1) OR ")
            strSQL.AppendLine("      (H.DEN_NO = " & FKDef.genmDenMishou & " AND B.LINE_NO = " & gunyTAX_LAST_LINE_NO & ")) ")
            strSQL.AppendLine(" AND B.GYO_SYU_FL = " & genmGyoSyuFl.Normal & " ")
            strSQL.AppendLine(" AND B.DATA_NO = H.DATA_NO ")

            strSQL.AppendLine(" LEFT JOIN   ")
            ' Yields one row per DATA_NO, with RENT_IKKATU = 1, for slips having any body line
            ' with KEIZOKU_FL 0 whose product type class is MT or KG. GROUP BY keeps it to one row
            ' per slip, so the join cannot duplicate headers.
            strSQL.AppendLine(" (SELECT  D12.DATA_NO, 1 AS RENT_IKKATU  ")
            strSQL.AppendLine("  FROM D12_URI_BD AS D12 ")
            strSQL.AppendLine("  LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("  M62.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("  AND M62.HIN_SYU_CD = D12.HIN_SYU_CD  ")
            strSQL.AppendLine("  WHERE  ")
            strSQL.AppendLine("  D12.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine("  AND D12.KEIZOKU_FL = 0 ")
            strSQL.AppendLine("  AND (M62.HIN_SYU_BNR = " & eHIN_SYU_BNR.MT & " OR M62.HIN_SYU_BNR = " & eHIN_SYU_BNR.KG & ") ")
            strSQL.AppendLine("  GROUP BY D12.DATA_NO ")
            strSQL.AppendLine(" ) AS SYUKKA_IKKATU ON ")
            strSQL.AppendLine(" SYUKKA_IKKATU.DATA_NO = H.DATA_NO ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine(" M32.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND M32.TOKSK_CD = H.TOKSK_CD ")
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS M33 ON ")
            strSQL.AppendLine(" M33.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND M33.TOKSK_CD = H.TOKSK_CD ")
            strSQL.AppendLine(" AND M33.GENBA_CD = H.GENBA_CD ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            strSQL.AppendLine(" M20.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND M20.JIGYOU_CD = H.JIGYOU_CD ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            strSQL.AppendLine(" M29.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND M29.TAN_CD = H.TAN_CD ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
            strSQL.AppendLine(" M29_INP.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND M29_INP.TAN_CD = H.INPMAN ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" H.KAISYA_CD ='" & gstrKaiCd & "' ")
            ' When that setting is No, slips numbered FKDef.genmDenMishou are left out of the list
            ' completely.
            If gunyUSE_ZEIDENPYU = genmUseZeiDenpyu.No Then
                strSQL.AppendLine("AND H.DEN_NO <> " & FKDef.genmDenMishou & " ")
            End If


            ' Each condition that is not blank adds one AND clause, and blank conditions leave
            ' that column unfiltered. String values pass through SqlStr so embedded quotes stay
            ' inside the literal.
            With SearchState.m_Joken
                If .SakiCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.TOKSK_CD = '" & SqlStr(.SakiCd) & "' ")
                End If
                If .DenYmdFr.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.DEN_YMD >= '" & SqlStr(.DenYmdFr) & "' ")
                End If
                If .DenYmdTo.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.DEN_YMD <= '" & SqlStr(.DenYmdTo) & "' ")
                End If
                If .DenNoFr.Trim <> "" Then
                    ' Slip numbers go in unquoted through Val, which reads the leading number, so
                    ' "12a" becomes 12 and text with no leading digits becomes 0.
                    strSQL.AppendLine(" AND  H.DEN_NO >= " & Val(.DenNoFr))
                End If
                If .DenNoTo.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.DEN_NO <= " & Val(.DenNoTo))
                End If
                If .SimeYmd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.SIME_YMD = '" & SqlStr(Com06.Com06_DDto99(.SimeYmd)) & "' ")
                End If
                If .JigyouCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' ")
                End If
                If .BukaCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.BUKA_CD = '" & SqlStr(.BukaCd) & "' ")
                End If
                If .TanCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.TAN_CD = '" & SqlStr(.TanCd) & "' ")
                End If
                If .InpmanCd.Trim <> "" Then
                    strSQL.AppendLine(" AND H.INPMAN = '" & SqlStr(.InpmanCd) & "' ")
                End If

                If .ChgYmdFr.Trim <> "" Then
                    ' Padding the From date with 00:00:00 and the To date with 23:59:59 makes the
                    ' range include the whole To day, because CHG_YMD holds a time.
                    strSQL.AppendLine(" AND H.CHG_YMD >= '" & SqlStr(Com06.Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' ")
                End If
                If .ChgYmdTo.Trim <> "" Then
                    strSQL.AppendLine(" AND H.CHG_YMD <= '" & SqlStr(Com06.Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' ")
                End If
                If .ImportFl = 1 Then
                    strSQL.AppendLine(" AND H.IMPORT_FL = 1 ")
                End If
            End With

            ' Newest slip numbers come first, and DATA_NO breaks ties within the same slip number.
            strSQL.AppendLine("ORDER BY H.DEN_NO DESC, H.DATA_NO DESC ")
            ' Any URI_DATA table from an earlier search is removed first, so the new fill does not
            ' merge with old rows.
            If PO_ds.Tables.IndexOf("URI_DATA") >= 0 Then
                PO_ds.Tables.Remove("URI_DATA")
            End If
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "URI_DATA") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If

            ' Other code reads the shown rows from this shared field, so it is only replaced after
            ' a successful fill.
            SearchState.m_tblShow = PO_ds.Tables("URI_DATA")

            Return 0
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' module's type and the function's name.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = (ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & _
                                vbCrLf & sf.GetMethod().Name)

        End Try
    End Function

    ''' <summary>
    ''' Escapes a value for use inside a single-quoted SQL literal: Nothing gives "", and a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 一括商品種別マスタ読み込み
    ''' </summary>
    ''' <param name="PO_IkkatuCd">文字連結結果</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    Private Function Read_M62_HIN_SYU(ByRef PO_IkkatuCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim dt As New System.Data.DataSet

        Read_M62_HIN_SYU = -255
        Try
            PO_ErrMsg = ""
            ' Cleared first so the result is an empty string when the master has no matching rows.
            PO_IkkatuCd = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT HIN_SYU_CD FROM M62_HIN_SYU ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")
            ' Only product types whose class is MT or KG are read, the same classes the sales
            ' query's subquery checks.
            strSQL.AppendLine(" AND HIN_SYU_BNR IN (" & eHIN_SYU_BNR.MT & "," & eHIN_SYU_BNR.KG & ") ")
            If gcnnMain.ExecuteAdapter(strSQL.ToString, dt, "") < 0 Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました"
                Exit Try
            End If
            ' Joins the codes as quoted, comma-separated items. For example, codes A and B give
            ' 'A','B', and a single code X gives 'X'.
            For i As Integer = 0 To dt.Tables(0).Rows.Count - 1
                If i <> 0 Then
                    PO_IkkatuCd &= ","
                End If
                PO_IkkatuCd &= "'" & CStr(dt.Tables(0).Rows(i)("HIN_SYU_CD")) & "'"
            Next


            Return 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = (ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & _
                                vbCrLf & sf.GetMethod().Name)

        End Try
    End Function

    ''' <summary>
    ''' Clears PO_ErrMsg and returns 0; -255 is returned only when an exception is caught.
    ''' </summary>
    Public Function ErrCheck_Uri(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder()

        ErrCheck_Uri = -255
        Try
            PO_ErrMsg = ""
            ErrCheck_Uri = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = (ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & _
                                vbCrLf & sf.GetMethod().Name)

        End Try
    End Function

#End Region

End Module
