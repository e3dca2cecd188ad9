Option Strict On
Module PurchaseOrderReader

    ''' <summary>
    '''  SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function EscSql(ByVal PI_value As String) As String
        If PI_value Is Nothing Then Return ""
        ' Every condition value below passes through here, so a quote typed in a search field
        ' cannot end its literal early.
        Return PI_value.Replace("'", "''")
    End Function

    ''' <summary>
    '''  発注データを読み込む
    ''' </summary>
    ''' <param name="PO_ds">  データセット </param>
    ''' <param name="PO_ErrMsg">  エラーメッセージ </param>
    ''' <returns> 0 = 正常、0以外 異常 </returns>
    Public Function ReadHtu(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim l_sbSQL As System.Text.StringBuilder = New System.Text.StringBuilder()

        ' Stays -255 unless the fill succeeds, so both the failure jump and the Catch return it.
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            l_sbSQL.Length = 0
            l_sbSQL.AppendLine("SELECT ")
            l_sbSQL.AppendLine("  H.JIGYOU_CD AS DEN_JIGYOU_CD ")
            l_sbSQL.AppendLine(" , B.HIN_NM1 AS HIN_NM_LINE_1 ")
            ' NYUKA is 1 for every header that has at least one receipt row, giving 有; headers
            ' with none get no D23 match and show 未.
            l_sbSQL.AppendLine(" , (CASE WHEN IsNull(D23.NYUKA, 0) > 0 THEN '有' ELSE '未' END) AS NYUKA_UMU ")
            l_sbSQL.AppendLine(" , IsNull(M29.TAN_RM, '') AS TAN_RM ")
            l_sbSQL.AppendLine(" , IsNull(M29_INP.TAN_RM, '') AS INPMAN_RM ")
            l_sbSQL.AppendLine(" , IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM")
            l_sbSQL.AppendLine(" , IsNull(M42.SIYO_KBN, 1) AS TORI_SIYO_KBN ")
            l_sbSQL.AppendLine(" , * ")
            l_sbSQL.AppendLine("FROM  ")
            l_sbSQL.AppendLine(" D21_HTU_HD AS H ")
            l_sbSQL.AppendLine(" LEFT JOIN D22_HTU_BD AS B ON  ")
            l_sbSQL.AppendLine(" B.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            l_sbSQL.AppendLine(" AND B.LINE_NO = 1 ")
            l_sbSQL.AppendLine(" AND B.HDATA_NO = H.HDATA_NO ")

            ' GROUP BY collapses several receipts of one order into a single row, so the join
            ' cannot duplicate headers. KAISYA_CD is fixed by this WHERE, so grouping by it adds
            ' no rows.
            l_sbSQL.AppendLine(" LEFT JOIN  ( ")
            l_sbSQL.AppendLine("  SELECT HDATA_NO, 1 AS NYUKA FROM D23_HTU_NYUUKA ")
            l_sbSQL.AppendLine("  WHERE  ")
            l_sbSQL.AppendLine("   KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            ' The same voucher-number bounds are applied to the receipt rows' HTU_NO, narrowing
            ' the rows that are grouped.
            With m_Joken
                If .DenNoFr.Trim <> "" Then
                    ' HTU_NO is compared as text, so the number is left-padded with spaces to nine
                    ' characters. Unpadded, "99" sorts after "100"; padded, "       99" sorts
                    ' before "      100". This holds only if stored numbers are right-aligned the
                    ' same way.
                    l_sbSQL.AppendLine(" AND HTU_NO >= '" & EscSql(.DenNoFr.Trim.PadLeft(9)) & "' ")
                End If
                If .DenNoTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND HTU_NO <= '" & EscSql(.DenNoTo.Trim.PadLeft(9)) & "' ")
                End If
            End With
            l_sbSQL.AppendLine("  GROUP BY HDATA_NO, KAISYA_CD ")
            l_sbSQL.AppendLine(" ) AS D23 ON D23.HDATA_NO = H.HDATA_NO ")

            l_sbSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
            l_sbSQL.AppendLine(" M42.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            ' The supplier master supplies TORI_SIYO_KBN, which defaults to 1 when no master row
            ' exists.
            l_sbSQL.AppendLine(" AND M42.SIRSK_CD = H.SIRSK_CD ")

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

            ' Same rule as above: a field is used only when it is non-blank after trimming, and
            ' each string field must not be Nothing.
            With m_Joken
                If .SakiCd.Trim <> "" Then
                    ' For orders, SakiCd is matched against the supplier code.
                    l_sbSQL.AppendLine(" AND  H.SIRSK_CD = '" & EscSql(.SakiCd) & "' ")
                End If
                If .DenYmdFr.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.DEN_YMD >= '" & EscSql(.DenYmdFr) & "' ")
                End If
                If .DenYmdTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND  H.DEN_YMD <= '" & EscSql(.DenYmdTo) & "' ")
                End If
                If .DenNoFr.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.HTU_NO >= '" & EscSql(.DenNoFr.Trim.PadLeft(9)) & "' ")
                End If
                If .DenNoTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.HTU_NO <= '" & EscSql(.DenNoTo.Trim.PadLeft(9)) & "' ")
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
                    ' 00:00:00 here and 23:59:59 below make both end days count in full.
                    l_sbSQL.AppendLine(" AND H.CHG_YMD >= '" & EscSql(Com06.Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' ")
                End If

                If .ChgYmdTo.Trim <> "" Then
                    l_sbSQL.AppendLine(" AND H.CHG_YMD <= '" & EscSql(Com06.Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' ")
                End If

            End With

            ' Highest order number first; rows with equal HTU_NO are ordered by HDATA_NO, newest
            ' first.
            l_sbSQL.AppendLine("ORDER BY H.HTU_NO DESC, H.HDATA_NO DESC ")

            ' Dropping the previous HTU_DATA means each search fills a table that did not exist
            ' before.
            If PO_ds.Tables.IndexOf("HTU_DATA") >= 0 Then PO_ds.Tables.Remove("HTU_DATA")

            ' A negative adapter result leaves ret at -255 and m_tblShow unchanged.
            If FK01.gcnnMain.ExecuteAdapter(l_sbSQL.ToString, PO_ds, "HTU_DATA") < 0 Then
                PO_ErrMsg = "発注データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            '表示データ
            m_tblShow = PO_ds.Tables("HTU_DATA")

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
    '''  発注削除前チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">  エラーメッセージ </param>
    ''' <returns> 0 = 正常、0以外 異常 </returns>
    Public Function ErrCheck_Htu(ByRef PO_ErrMsg As String) As Integer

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
