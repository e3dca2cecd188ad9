' Loads the purchase slips matching m_Joken into the SIR_DATA table of a caller-supplied DataSet
' and points m_tblShow at it, the same way as the payment query. ReadSir joins each purchase
' header to one chosen body line for the first item name, plus the supplier, office and staff
' names, then fills the table through gcnnMain.ExecuteAdapter. It returns 0 on success and -255
' otherwise, with the reason in PO_ErrMsg.
Option Strict On

Imports System.Text

Module PurchaseDataQuery

    Public Function ReadSir(ByVal PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder()

        ReadSir = -255

        Try
            PO_ErrMsg = ""

            '削除対象データ取得
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("  H.JIGYOU_CD AS DEN_JIGYOU_CD ")
            ' HIN_NM1 is not wrapped in IsNull, so HIN_NM_LINE_1 is DBNull when no body line meets
            ' the join conditions.
            strSQL.AppendLine(" , B.HIN_NM1 AS HIN_NM_LINE_1 ")
            strSQL.AppendLine(" , IsNull(M29.TAN_RM, '') AS TAN_RM ")
            strSQL.AppendLine(" , IsNull(M29_INP.TAN_RM, '') AS INPMAN_RM ")
            strSQL.AppendLine(" , IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM")
            strSQL.AppendLine(" , IsNull(M42.SIYO_KBN, 1) AS TORI_SIYO_KBN ")
            strSQL.AppendLine(" , * ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine(" D31_SIR_HD AS H ")
            strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS B ON  ")
            strSQL.AppendLine(" B.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND ((H.DEN_NO <> " & FKDef.genmDenMishou & " AND B.LINE_NO = 1) OR ")
            strSQL.AppendLine("      (H.DEN_NO = " & FKDef.genmDenMishou & " AND B.LINE_NO = " & gunyTAX_LAST_LINE_NO & ")) ")
            strSQL.AppendLine(" AND B.GYO_SYU_FL = " & genmGyoSyuFl.Normal & " ")
            strSQL.AppendLine(" AND B.DATA_NO = H.DATA_NO ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON ")
            strSQL.AppendLine(" M42.KAISYA_CD ='" & gstrKaiCd & "' ")
            strSQL.AppendLine(" AND M42.SIRSK_CD = H.SIRSK_CD ")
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

            ' When gunyUSE_ZEIDENPYU is No, headers whose DEN_NO equals genmDenMishou are left out
            ' entirely instead of being listed with their special body line.
            If gunyUSE_ZEIDENPYU = genmUseZeiDenpyu.No Then
                strSQL.AppendLine("AND H.DEN_NO <> " & FKDef.genmDenMishou & " ")
            End If

            With m_Joken
                ' A condition applies only when its field is non-blank after trimming, and single
                ' quotes in text values are doubled to keep them inside the literal.
                If .SakiCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.SIRSK_CD = '" & Replace(.SakiCd, "'", "''") & "' ")
                End If
                If .DenYmdFr.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.DEN_YMD >= '" & Replace(.DenYmdFr, "'", "''") & "' ")
                End If
                If .DenYmdTo.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.DEN_YMD <= '" & Replace(.DenYmdTo, "'", "''") & "' ")
                End If
                If .DenNoFr.Trim <> "" Then
                    ' Val keeps only the leading number, so "50X" becomes 50 and a value with no
                    ' leading digits becomes 0.
                    strSQL.AppendLine(" AND  H.DEN_NO >= " & Val(.DenNoFr))
                End If
                If .DenNoTo.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.DEN_NO <= " & Val(.DenNoTo))
                End If
                If .SimeYmd.Trim <> "" Then
                    ' The closing date goes through Com06_DDto99 before it is compared.
                    strSQL.AppendLine(" AND  H.SIME_YMD = '" & Replace(Com06_DDto99(.SimeYmd), "'", "''") & "' ")
                End If
                If .JigyouCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' ")
                End If
                If .BukaCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.BUKA_CD = '" & Replace(.BukaCd, "'", "''") & "' ")
                End If
                If .TanCd.Trim <> "" Then
                    strSQL.AppendLine(" AND  H.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' ")
                End If
                If .InpmanCd.Trim <> "" Then
                    strSQL.AppendLine(" AND H.INPMAN = '" & Replace(.InpmanCd, "'", "''") & "' ")
                End If
                If .ChgYmdFr.Trim <> "" Then
                    ' A change-date range of D1 to D2 becomes D1 00:00:00 through D2 23:59:59, so
                    ' both end days are included in full.
                    strSQL.AppendLine(" AND H.CHG_YMD >= '" & Replace(Com06_DayFmt(.ChgYmdFr), "'", "''") & " 00:00:00' ")
                End If
                If .ChgYmdTo.Trim <> "" Then
                    strSQL.AppendLine(" AND H.CHG_YMD <= '" & Replace(Com06_DayFmt(.ChgYmdTo), "'", "''") & " 23:59:59' ")
                End If
            End With
            strSQL.AppendLine("ORDER BY H.DEN_NO DESC, H.DATA_NO DESC ")

            ' Any existing SIR_DATA table is removed first so each call fills a new table.
            If PO_ds.Tables.IndexOf("SIR_DATA") >= 0 Then
                PO_ds.Tables.Remove("SIR_DATA")
            End If
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "SIR_DATA") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Try
            End If

            ' This line is reached only after a successful fill, so after a failure m_tblShow
            ' keeps its previous table.
            m_tblShow = PO_ds.Tables("SIR_DATA")

            ReadSir = 0

        Catch ex As Exception
            ' The frame is this method's own, so the message names ReadSir and its module rather
            ' than the call that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    Public Function ErrCheck_Sir(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder()

        ErrCheck_Sir = -255

        Try
            PO_ErrMsg = ""

            ErrCheck_Sir = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

End Module
