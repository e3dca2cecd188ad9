' Builds and runs the payment search: ReadNyk assembles one SELECT over the payment header table,
' joined to its first detail line and to master tables for display names. It adds a WHERE
' condition for each non-blank field of the shared m_Joken, then fills the result into the
' NYK_DATA table of the caller's DataSet and also stores that table in the shared m_tblShow.
' EscSql doubles quotes in condition values before they go into SQL literals. The outcome is an
' Integer code, 0 on success and -255 on failure, with the reason in the ByRef message.
Option Strict On
Module PaymentReader

    ''' <summary>
    '''  SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function EscSql(ByVal PI_value As String) As String
        ' Nothing becomes an empty string, so callers can concatenate the result without a null
        ' check.
        If PI_value Is Nothing Then Return ""
        ' Doubling each single quote keeps the value inside its SQL literal; for example, O'Neil
        ' becomes O''Neil.
        Return PI_value.Replace("'", "''")
    End Function

    ''' <summary>
    '''  入金データを読み込む
    ''' </summary>
    ''' <param name="PO_ds">  データセット </param>
    ''' <param name="PO_ErrMsg">  エラーメッセージ </param>
    ''' <returns> 0 = 正常、0以外 異常 </returns>
    Public Function ReadNyk(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim l_sbSQL As System.Text.StringBuilder = New System.Text.StringBuilder()
        ' -255 is replaced by 0 only after the fill succeeds, so both the GoTo failure path and
        ' the Catch path return it.
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            l_sbSQL.Length = 0

            l_sbSQL.AppendLine("SELECT ")
            ' The header's JIGYOU_CD gets its own alias because the trailing * also brings
            ' JIGYOU_CD from M20.
            l_sbSQL.AppendLine("  H.JIGYOU_CD AS DEN_JIGYOU_CD ")
            ' IsNull turns a missing left-joined row into an empty name, or into 1 for SIYO_KBN,
            ' so headers with no matching master row still appear with a default.
            l_sbSQL.AppendLine(" , IsNull(C06.DENKU_RM, '') AS DENKU_RM_LINE_1 ")
            l_sbSQL.AppendLine(" , IsNull(M29.TAN_RM, '') AS TAN_RM ")
            l_sbSQL.AppendLine(" , IsNull(M29_INP.TAN_RM, '') AS INPMAN_RM ")
            l_sbSQL.AppendLine(" , IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM ")
            l_sbSQL.AppendLine(" , IsNull(M32.SIYO_KBN, 1) AS TORI_SIYO_KBN ")
            l_sbSQL.AppendLine(" , * ")
            l_sbSQL.AppendLine("FROM  ")
            l_sbSQL.AppendLine(" D71_NYUKN_HD AS H ")
            l_sbSQL.AppendLine(" LEFT JOIN D72_NYUKN_BD AS B ON  ")
            l_sbSQL.AppendLine(" B.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND B.LINE_NO = 1 ")
            l_sbSQL.AppendLine(" AND B.DATA_NO = H.DATA_NO ")

            l_sbSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            l_sbSQL.AppendLine(" M32.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M32.TOKSK_CD = H.SEQSK_CD ")

            l_sbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            l_sbSQL.AppendLine(" M20.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M20.JIGYOU_CD = H.JIGYOU_CD ")
            l_sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            l_sbSQL.AppendLine(" M29.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M29.TAN_CD = H.TAN_CD ")
            l_sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
            l_sbSQL.AppendLine(" M29_INP.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M29_INP.TAN_CD = H.INPMAN ")

            l_sbSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            l_sbSQL.AppendLine(" C06.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND C06.DENKU_CD = B.DENKU_CD ")

            l_sbSQL.AppendLine("WHERE ")
            l_sbSQL.AppendLine(" H.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

            ' A condition is added only when its field is non-blank after trimming, but the
            ' untrimmed value goes into the SQL. Every string field must be non-Nothing
            ' (Initialize sets them to empty), because .Trim on Nothing throws.
            With m_Joken
                If .SakiCd.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.TOKSK_CD = '" & EscSql(.SakiCd) & "' ")
                End If
                If .DenYmdFr.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.DEN_YMD >= '" & EscSql(.DenYmdFr) & "' ")
                End If
                If .DenYmdTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.DEN_YMD <= '" & EscSql(.DenYmdTo) & "' ")
                End If

                If .DenNoFr.Trim <> "" Then
                    ' DEN_NO is compared as a number, with no quotes. Val reads the leading
                    ' digits: "120" gives 120, "12a" gives 12 and "abc" gives 0.
                    l_sbSQL.AppendLine(" AND  H.DEN_NO >= " & Val(.DenNoFr))
                End If
                If .DenNoTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.DEN_NO <= " & Val(.DenNoTo))
                End If

                If .SimeYmd.Trim <> "" Then
                    ' SIME_YMD must match exactly the value produced by Com06_DDto99.
                    l_sbSQL.AppendLine(" AND  H.SIME_YMD = '" & EscSql(Com06.Com06_DDto99(.SimeYmd)) & "' ")
                End If


                If .JigyouCd.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.JIGYOU_CD = '" & EscSql(.JigyouCd) & "' ")
                End If
                If .BukaCd.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.BUKA_CD = '" & EscSql(.BukaCd) & "' ")
                End If

                If .TanCd.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.TAN_CD = '" & EscSql(.TanCd) & "' ")
                End If

                If .InpmanCd.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.INPMAN = '" & EscSql(.InpmanCd) & "' ")
                End If
                If .ChgYmdFr.Trim <> "" Then
                    ' The 00:00:00 here and the 23:59:59 in the TO bound make the range cover both
                    ' end days. With FROM and TO on the same day, changes at any time that day up
                    ' to 23:59:59 match.
                    l_sbSQL.AppendLine(" AND H.CHG_YMD >= '" & EscSql(Com06.Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' ")
                End If
                If .ChgYmdTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.CHG_YMD <= '" & EscSql(Com06.Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' ")
                End If
            End With
            ' Highest voucher number first; rows with the same DEN_NO are ordered by DATA_NO,
            ' newest first.
            l_sbSQL.AppendLine("ORDER BY H.DEN_NO DESC, H.DATA_NO DESC ")

            ' Removing a NYK_DATA table left by an earlier call means each search fills a table
            ' that did not exist before.
            If PO_ds.Tables.IndexOf("NYK_DATA") >= 0 Then PO_ds.Tables.Remove("NYK_DATA")

            ' ExecuteAdapter signals failure with a negative result. The jump skips setting
            ' m_tblShow and ret, so the caller gets -255 with this message.
            If FK01.gcnnMain.ExecuteAdapter(l_sbSQL.ToString, PO_ds, "NYK_DATA") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            '表示データ
            m_tblShow = PO_ds.Tables("NYK_DATA")

            ret = 0

        Catch exp As Exception
            ' Frame 0 is ReadNyk's own frame, so the message adds this module's type name and the
            ' method name after the exception text; ret stays -255.
            Dim l_frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & l_frame.GetMethod().ReflectedType.ToString() & vbCrLf & l_frame.GetMethod().Name
        End Try

Exit_Function:

        Return ret

    End Function

    ''' <summary>
    '''  入金削除前チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">  エラーメッセージ </param>
    ''' <returns> 0 = 正常、0以外 異常 </returns>
    Public Function ErrCheck_Nyk(ByRef PO_ErrMsg As String) As Integer

        Dim l_sbSQL As System.Text.StringBuilder = New System.Text.StringBuilder()

        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ret = 0

        Catch exp As Exception
            Dim l_frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & l_frame.GetMethod().ReflectedType.ToString() & vbCrLf & l_frame.GetMethod().Name
        End Try


        Return ret
    End Function
End Module
