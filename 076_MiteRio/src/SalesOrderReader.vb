' Builds and runs the sales-order search: ReadSalesOrders assembles one SELECT over the order
' header table. It joins the first normal detail line, a per-MDATA_NO count of headers, a grouped
' shipment subquery that yields shipped/returned marks, and master tables for names. The non-blank
' fields of the shared m_Joken filter both the shipment subquery and the outer WHERE. The result
' is filled into the JYU_DATA table of the caller's DataSet and kept in the shared m_tblShow. The
' method returns 0 on success or -255 with a message.
Option Strict On
Module SalesOrderReader

    ''' <summary>
    '''  SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function EscSql(ByVal PI_value As String) As String
        If PI_value Is Nothing Then Return ""
        ' Doubling quotes keeps each condition value inside its SQL literal; for example, O'Neil
        ' becomes O''Neil.
        Return PI_value.Replace("'", "''")
    End Function

    ''' <summary>
    '''  受注データを読み込む
    ''' </summary>
    ''' <param name="PO_ds">  データセット </param>
    ''' <param name="PO_ErrMsg">  エラーメッセージ </param>
    ''' <returns> 0 = 正常、0以外 異常 </returns>
    Public Function ReadSalesOrders(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim l_sbSQL As System.Text.StringBuilder = New System.Text.StringBuilder()

        ' Replaced by 0 only after a successful fill; the failure jump and the Catch both return
        ' -255.
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            l_sbSQL.Length = 0
            l_sbSQL.AppendLine("SELECT ")
            l_sbSQL.AppendLine("  H.JIGYOU_CD AS DEN_JIGYOU_CD ")
            ' Imported headers (IMPORT_FL = 1) show the ■ mark; any other value shows an empty
            ' string.
            l_sbSQL.AppendLine(" , (CASE WHEN H.IMPORT_FL = 1 THEN '■' ELSE '' END) AS IMPORT_FL_NM ")
            l_sbSQL.AppendLine(" , B.HIN_NM1 AS HIN_NM_LINE_1 ")
            ' SYUKKA is 1 whenever a header has at least one shipment row, so 有 means shipped and
            ' a missing D08 row means 未.
            l_sbSQL.AppendLine(" , (CASE WHEN IsNull(D08.SYUKKA, 0) > 0 THEN '有' ELSE '未' END) AS SYUKKA_UMU ")
            ' HENK comes from the summed returned quantity; shipments of 0 and 2 sum to 2, which
            ' gives 有.
            l_sbSQL.AppendLine(" , (CASE WHEN IsNull(D08.HENK, 0) > 0 THEN '有' ELSE '未' END) AS HENK_UMU ")
            l_sbSQL.AppendLine(" , IsNull(M29.TAN_RM, '') AS TAN_RM ")
            l_sbSQL.AppendLine(" , IsNull(M29_INP.TAN_RM, '') AS INPMAN_RM ")
            ' The site master row is optional; without it, GENBA_SIYO_KBN defaults to 1.
            l_sbSQL.AppendLine(" , IsNull(M33.SIYO_KBN, 1) AS GENBA_SIYO_KBN ")
            l_sbSQL.AppendLine(" , IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM")
            l_sbSQL.AppendLine(" , IsNull(M32.SIYO_KBN, 1) AS TORI_SIYO_KBN ")
            ' Headers with MDATA_NO 0, or with no group match, get 0 here.
            l_sbSQL.AppendLine(" , ISNULL(D06_G.RelayCnt_as_MDATA_NO, 0) AS RelayCnt_as_MDATA_NO ")
            l_sbSQL.AppendLine(" , * ")
            l_sbSQL.AppendLine("FROM  ")
            l_sbSQL.AppendLine(" D06_JYU_HD AS H ")
            l_sbSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS B ON  ")
            l_sbSQL.AppendLine(" B.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND B.LINE_NO = 1 ")
            ' Only the first line of the Normal line kind is joined, so each header appears once,
            ' with null detail columns if no such line exists.
            l_sbSQL.AppendLine(" AND B.GYO_SYU_FL = " & genmGyoSyuFl.Normal & " ")
            l_sbSQL.AppendLine(" AND B.JDATA_NO = H.JDATA_NO ")
            l_sbSQL.AppendLine(" LEFT JOIN ")
            l_sbSQL.AppendLine("  (")
            ' Blank lines here and below only space out the SQL text.
            l_sbSQL.AppendLine()
            ' The SQL comment runs to the end of its line, so it must stay on its own line.
            ' Otherwise the following SELECT would be commented out.
            l_sbSQL.AppendLine("--- 受注ヘッダ_集計 ")
            l_sbSQL.AppendLine("SELECT ")
            l_sbSQL.AppendLine(" D06.KAISYA_CD, D06.MDATA_NO, ")
            ' Counts the headers sharing each MDATA_NO. If three headers carry MDATA_NO 500, each
            ' of them shows 3, its own row included.
            l_sbSQL.AppendLine(" COUNT(D06.JDATA_NO) AS RelayCnt_as_MDATA_NO ")
            l_sbSQL.AppendLine("FROM ")
            l_sbSQL.AppendLine(" D06_JYU_HD AS D06 ")
            l_sbSQL.AppendLine("WHERE ")
            ' MDATA_NO 0 is left out of the grouping, so such headers get no count.
            l_sbSQL.AppendLine(" D06.MDATA_NO <> 0 AND ")
            l_sbSQL.AppendLine(" D06.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine("GROUP BY ")
            l_sbSQL.AppendLine(" D06.KAISYA_CD, D06.MDATA_NO ")
            l_sbSQL.AppendLine()
            l_sbSQL.AppendLine("  ) AS D06_G ON ")
            ' Both the company and MDATA_NO must match, so a count never mixes headers of other
            ' KAISYA_CD values.
            l_sbSQL.AppendLine("  (H.KAISYA_CD = D06_G.KAISYA_CD AND ")
            l_sbSQL.AppendLine("   H.MDATA_NO = D06_G.MDATA_NO) ")

            l_sbSQL.AppendLine(" LEFT JOIN  ( ")
            l_sbSQL.AppendLine("  SELECT D08_1.JDATA_NO, 1 AS SYUKKA, ")
            ' SUM ignores nulls. If every HEN_SUMI_SUR in a group is null, the sum is null, the
            ' comparison fails and HENK is 0.
            l_sbSQL.AppendLine("    (CASE WHEN SUM(D08_1.HEN_SUMI_SUR) > 0 THEN 1 ELSE 0 END) AS HENK ")
            l_sbSQL.AppendLine(" FROM D08_SYUKKA AS D08_1")
            l_sbSQL.AppendLine("  WHERE  ")
            l_sbSQL.AppendLine("   D08_1.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            ' Shipments are narrowed by the same customer and voucher-number conditions as the
            ' outer query.
            With m_Joken
                If .SakiCd.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  D08_1.TOKSK_CD = '" & EscSql(.SakiCd) & "' ")
                End If
                If .DenNoFr.Trim <> "" Then
                    ' JYU_NO is text, so each bound is padded to nine characters. For example,
                    ' "123" becomes six spaces followed by "123", which compares correctly with
                    ' right-aligned stored numbers.
                    l_sbSQL.AppendLine(" AND D08_1.JYU_NO >= '" & EscSql(.DenNoFr.Trim.PadLeft(9)) & "' ")
                End If
                If .DenNoTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND D08_1.JYU_NO <= '" & EscSql(.DenNoTo.Trim.PadLeft(9)) & "' ")
                End If
            End With
            ' Grouping gives one row per JDATA_NO, so several shipments cannot repeat a header in
            ' the result.
            l_sbSQL.AppendLine("  GROUP BY D08_1.JDATA_NO ")
            l_sbSQL.AppendLine(" ) AS D08 ON D08.JDATA_NO = H.JDATA_NO ")

            l_sbSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            l_sbSQL.AppendLine(" M32.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M32.TOKSK_CD = H.TOKSK_CD ")

            l_sbSQL.AppendLine(" LEFT JOIN M33_GENBA AS M33 ON ")
            l_sbSQL.AppendLine(" M33.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M33.TOKSK_CD = H.TOKSK_CD ")
            ' A site is identified by customer and site code together, so both columns must match.
            l_sbSQL.AppendLine(" AND M33.GENBA_CD = H.GENBA_CD ")

            l_sbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            l_sbSQL.AppendLine(" M20.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M20.JIGYOU_CD = H.JIGYOU_CD ")
            l_sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            l_sbSQL.AppendLine(" M29.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M29.TAN_CD = H.TAN_CD ")
            l_sbSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
            l_sbSQL.AppendLine(" M29_INP.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND M29_INP.TAN_CD = H.INPMAN ")
            l_sbSQL.AppendLine("WHERE ")
            l_sbSQL.AppendLine(" H.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

            ' A field becomes a condition only when it is non-blank after trimming. Every string
            ' field must not be Nothing, because .Trim on Nothing throws.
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
                    l_sbSQL.AppendLine(" AND H.JYU_NO >= '" & EscSql(.DenNoFr.Trim.PadLeft(9)) & "' ")
                End If
                If .DenNoTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.JYU_NO <= '" & EscSql(.DenNoTo.Trim.PadLeft(9)) & "' ")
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
                    ' 00:00:00 here and 23:59:59 below make both end days of the change-date range
                    ' count in full.
                    l_sbSQL.AppendLine(" AND H.CHG_YMD >= '" & EscSql(Com06.Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' ")
                End If

                If .ChgYmdTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.CHG_YMD <= '" & EscSql(Com06.Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' ")
                End If

                ' With ImportFl 1 only headers flagged IMPORT_FL = 1 are returned; any other value
                ' adds no condition.
                If .ImportFl = 1 Then
                    '取込済の場合
                    l_sbSQL.AppendLine(" AND H.IMPORT_FL = 1 ")
                End If
            End With


            ' Highest order number first; rows with equal JYU_NO are ordered by JDATA_NO, newest
            ' first.
            l_sbSQL.AppendLine("ORDER BY H.JYU_NO DESC, H.JDATA_NO DESC ")

            ' Removing a leftover JYU_DATA means each search fills a table that did not exist
            ' before.
            If PO_ds.Tables.IndexOf("JYU_DATA") >= 0 Then PO_ds.Tables.Remove("JYU_DATA")

            ' A negative adapter result leaves ret at -255 and m_tblShow unchanged.
            If FK01.gcnnMain.ExecuteAdapter(l_sbSQL.ToString, PO_ds, "JYU_DATA") < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            '表示データ
            m_tblShow = PO_ds.Tables("JYU_DATA")

            ret = 0

        Catch exp As Exception
            Dim l_frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message appends this module's type name and the method name, taken from frame 0
            ' (this method), to the exception text.
            PO_ErrMsg = exp.Message & vbCrLf & vbCrLf & l_frame.GetMethod().ReflectedType.ToString() & vbCrLf & l_frame.GetMethod().Name
        End Try

Exit_Function:

        Return ret
    End Function

    ''' <summary>
    '''  受注削除前チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">  エラーメッセージ </param>
    ''' <returns> 0 = 正常、0以外 異常 </returns>
    Public Function ErrCheck_Jyu(ByRef PO_ErrMsg As String) As Integer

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
