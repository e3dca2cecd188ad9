''' <summary>
''' Builds and runs one grouped SQL query over either the D06/D07 or the D11/D12 header and body
''' tables, chosen by m_joken.TaisyoDen, then reshapes the returned DataTable for output.
''' GetData_Gokei puts the SQL together from helper fragments: an inner SELECT of the four grouping
''' columns and the output columns, and an outer SELECT that sums them per group. MakeSql_SumOutput
''' and MakeSql_Having must agree on the OUTPUT_n column numbering. SetOtherValue formats the date
''' codes, computes the ratio and average columns, inserts subtotal rows at key breaks plus a grand
''' total, and then fills in the running totals. m_joken drives every step, and m_frmSyori gets
''' progress updates and is polled for cancellation.
''' </summary>
Module MDL_LU42_Gokei

    '   機能: 合計データを取得する
    '   引数: By Ref PO_ds    As DataSet  :データセット
    '         By Ref PO_ErrMsg As String   :エラーメッセージ
    '   返値: 0: 正常終了  0以外:エラー
    Public Function GetData_Gokei(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim sbSQL As New System.Text.StringBuilder
        ' -255 stays the result unless every step reaches intRtn = 0. Each Exit Try below leaves
        ' it unchanged with PO_ErrMsg set.
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            ' The company code is placed inside quoted SQL literals many times, so its single
            ' quotes are doubled once here to keep each literal closed.
            Dim strKaiCd As String = Replace(gstrKaiCd, "'", "''")

            '-- SELECT
            sbSQL.AppendLine("SELECT 0 AS KEI_FL, ")
            sbSQL.AppendLine(" SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2, SYUKEI_CD3, SYUKEI_NM3, SYUKEI_CD4, SYUKEI_NM4 ")
            ' Each fragment from MakeSql_SumOutput starts with ", ", so it can follow SYUKEI_NM4
            ' directly.
            sbSQL.Append(MakeSql_SumOutput)

            '-- FROM 
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine("(SELECT ")

            '-- 集計項目 後続処理を共通化するため、必ず全集計項目を取得する
            Dim strTbl As String = ""
            Dim strSyukei As String = ""
            ' All four grouping columns are always requested. An empty fragment is skipped, and ",
            ' " goes only between two non-empty pieces, so fragments "X", "", "Y" join as "X, Y".
            For i As Integer = 0 To 3
                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Jyu
                        strSyukei = MakeSql_SyukeiCol_Jyu(i, True)
                    Case enmDenpyo.Uri
                        strSyukei = MakeSql_SyukeiCol_Uri(i, True)
                End Select
                If strTbl <> "" And strSyukei <> "" Then
                    strTbl &= ", " & strSyukei
                Else
                    strTbl &= strSyukei
                End If
            Next
            sbSQL.AppendLine(strTbl)

            '-- 出力項目
            For ii As Integer = 0 To m_joken.OutputItem.Count - 1
                ' The index ii goes with each item. The outer SELECT sums OUTPUT_ii and
                ' MakeSql_Having tests the same name, so the inner column for item ii has to carry
                ' that alias.
                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Jyu
                        sbSQL.AppendLine("," & MakeSql_OutputCol_Jyu(m_joken.OutputItem(ii), ii))
                    Case enmDenpyo.Uri
                        sbSQL.AppendLine("," & MakeSql_OutputCol_Uri(m_joken.OutputItem(ii), ii))
                End Select
            Next

            sbSQL.AppendLine("FROM ")
            Select Case m_joken.TaisyoDen
                Case enmDenpyo.Jyu
                    ' Order bodies join on JDATA_NO and sales bodies on DATA_NO. Every join below
                    ' also pins KAISYA_CD to the escaped company code.
                    sbSQL.AppendLine("D06_JYU_HD AS H ")
                    sbSQL.AppendLine("INNER JOIN D07_JYU_BD AS B ON " &
                                        " B.JDATA_NO = H.JDATA_NO AND " &
                                        "B.KAISYA_CD = '" & strKaiCd & "' ")
                    sbSQL.AppendLine("LEFT JOIN M32_TOKSK AS TK ON " &
                    "TK.TOKSK_CD = H.TOKSK_CD AND " &
                    "TK.KAISYA_CD = '" & strKaiCd & "' ")
                Case enmDenpyo.Uri
                    sbSQL.AppendLine("D11_URI_HD AS H ")
                    sbSQL.AppendLine("INNER JOIN D12_URI_BD AS B ON " &
                                        " B.DATA_NO = H.DATA_NO AND " &
                                        "B.KAISYA_CD = '" & strKaiCd & "' ")
                    sbSQL.AppendLine("LEFT JOIN M32_TOKSK AS TK ON " &
                                        "TK.TOKSK_CD = H.TOKSK_CD AND " &
                                        "TK.KAISYA_CD = '" & strKaiCd & "' ")
            End Select
            sbSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " &
                                "HN.HIN_CD = B.HIN_CD AND " &
                                "HN.KAISYA_CD = '" & strKaiCd & "' ")
            sbSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " &
                                "HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " &
                                "HNS.KAISYA_CD = '" & strKaiCd & "' ")
            ' This is an INNER JOIN, so a body row whose DENKU_CD has no C06_DENKU row for the
            ' company drops out of every total.
            sbSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " &
                                "DN.DENKU_CD = B.DENKU_CD AND " &
                                "DN.KAISYA_CD = '" & strKaiCd & "' ")
            '-- JOIN
            Dim strJoin As String = ""
            ' strJoin is passed back into each call and replaced by the returned text, so each
            ' grouping slot can add to the joins built so far.
            For i As Integer = 0 To 3
                Select Case m_joken.TaisyoDen
                    Case enmDenpyo.Jyu
                        strJoin = MakeSql_JoinTbl_Jyu(i, strJoin)
                    Case enmDenpyo.Uri
                        strJoin = MakeSql_JoinTbl_Uri(i, strJoin)
                End Select
            Next
            sbSQL.Append(strJoin)

            '-- 残のある受注の売上済分を取得するためのJOIN
            If m_joken.TaisyoDen = enmDenpyo.Jyu And m_joken.ZanAri Then
                sbSQL.Append(MakeSql_JoinTbl_UriSumi)
            End If

            '-- WHERE
            sbSQL.Append("WHERE " & MakeJokenSQL(m_joken))

            '-- レンタル品の指定があればWHERE追加
            If m_joken.Rental = False OrElse m_joken.SaleOther = False Then
                ' Every condition appended after the WHERE text ends in AND, and the KAISYA_CD
                ' test closes the list, so the text from MakeJokenSQL must be ready to take
                ' another condition. The product-kind filter is added only when one of Rental and
                ' SaleOther is off. Rental alone keeps HIN_SYU_BNR at or above Rent_Ikkatu, or
                ' equal to SystemUse. SaleOther alone keeps the complement. With both off, neither
                ' branch runs and no filter is added.
                If m_joken.Rental = True Then
                    ' レンタル品のみの場合
                    sbSQL.AppendLine(" (HNS.HIN_SYU_BNR >= " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " OR ")
                    sbSQL.AppendLine("  HNS.HIN_SYU_BNR = " & CInt(FKDef.genmHinSyuBnr.SystemUse) & ") AND ")
                ElseIf m_joken.SaleOther = True Then
                    ' レンタル以外の場合
                    sbSQL.AppendLine(" HNS.HIN_SYU_BNR < " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")
                    sbSQL.AppendLine(" HNS.HIN_SYU_BNR <> " & CInt(FKDef.genmHinSyuBnr.SystemUse) & " AND ")
                End If
            End If

            '-- 売上の場合は計上フラグ=1のもの
            Select Case m_joken.TaisyoDen
                Case enmDenpyo.Uri
                    ' Only sales headers with KEIJO_FL equal to Zumi are counted. Order headers
                    ' get no such test.
                    sbSQL.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Zumi) & " AND ")
            End Select

            sbSQL.AppendLine(" H.KAISYA_CD = '" & strKaiCd & "' ")
            sbSQL.AppendLine(") AS A ")

            '-- GROUP BY 
            sbSQL.AppendLine("GROUP BY SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2, SYUKEI_CD3, SYUKEI_NM3 , SYUKEI_CD4, SYUKEI_NM4 ")
            ' Drops every group whose summed columns are all zero.
            sbSQL.AppendLine(MakeSql_Having)

            'ORDER 
            Dim sbOrder As New System.Text.StringBuilder
            ' Blank sort slots are skipped. A comma is added only before a non-empty slot after
            ' the first non-empty one.
            For i As Integer = 0 To 3
                If sbOrder.Length > 0 Then
                    If m_joken.SortItem(i) <> "" Then
                        sbOrder.Append(", ")
                    End If
                End If
                If m_joken.SortItem(i) <> "" Then
                    ' Example: SortItem "A", "", "B", "" with SortType t0 and t2 gives "A t0 , B
                    ' t2 ". Both values are inserted as raw SQL text.
                    sbOrder.Append(m_joken.SortItem(i) & " " & m_joken.SortType(i) & " ")
                End If
            Next

            ' With all four slots blank, no ORDER BY is added. SetOtherValue finds subtotal breaks
            ' by comparing each row with the group before it, so subtotals group correctly only
            ' when this order keeps equal SYUKEI codes next to each other.
            If sbOrder.Length > 0 Then
                sbSQL.Append("ORDER BY " & sbOrder.ToString)
            End If

            '-- データセット取得
            If ExecuteJoken(sbSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            ' Step 0 is counted once the query returns. DoEvents lets the processing form repaint
            ' and register a cancel click before the long post-processing starts.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' SetOtherValue reads the last row to seed the grand total, so an empty table is
            ' returned as it is, with no total row.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                If SetOtherValue(PO_ds.Tables(0), PO_ErrMsg) < 0 Then Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this Catch, so the message gets
            ' this module's type name and GetData_Gokei.
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name
        End Try
        Return intRtn
    End Function


    ''' <summary>
    ''' Item indexes are used as they stand, so skipped items leave gaps: items A, 粗利率, B give
    ''' SUM(OUTPUT_0) AS 'A' and SUM(OUTPUT_2) AS 'B'. Each alias is the item name, which is how
    ''' SetOtherValue later finds 累計 columns by name.
    ''' </summary>
    Private Function MakeSql_SumOutput() As String
        Dim strSql As String = ""
        For ii As Integer = 0 To m_joken.OutputItem.Count - 1
            ' 粗利率と平均は合計しても意味をなさないので除外
            If m_joken.OutputItem(ii).IndexOf("粗利率") >= 0 Or m_joken.OutputItem(ii).IndexOf("平均") >= 0 Then
                Continue For
            End If
            strSql += ", SUM(OUTPUT_" & ii & ") AS '" & Replace(m_joken.OutputItem(ii), "'", "''") & "' " & vbCrLf
        Next

        If m_joken.ArariRituNm <> "" Or m_joken.AvgTnkNm <> "" Then
            ' Ratio and average items are not summed themselves. Their parts are summed instead
            ' (TARGET_KIN, plus GENKA for the ratio or SUR for the average), so SetOtherValue can
            ' compute them from the group totals.
            strSql += ", SUM(TARGET_KIN) AS TARGET_KIN " & vbCrLf
            If m_joken.ArariRituNm <> "" Then
                strSql += ", SUM(GENKA) AS GENKA " & vbCrLf
            End If
            If m_joken.AvgTnkNm <> "" Then
                strSql += ", SUM(SUR) AS SUR " & vbCrLf
            End If
        End If

        Return strSql

    End Function

    ''' <summary>
    ''' Builds a HAVING clause that keeps a group when at least one summed column is nonzero. Items
    ''' A and B give "HAVING NOT (SUM(OUTPUT_0) = 0 AND SUM(OUTPUT_1) = 0 )".
    ''' </summary>
    Private Function MakeSql_Having() As String
        Dim strSql As String = ""
        For ii As Integer = 0 To m_joken.OutputItem.Count - 1
            ' 粗利率と平均は除外
            If m_joken.OutputItem(ii).IndexOf("粗利率") >= 0 Or m_joken.OutputItem(ii).IndexOf("平均") >= 0 Then
                Continue For
            End If
            '「すべてのデータが0の場合」は条件にマッチさせない
            If strSql.Length = 0 Then
                strSql &= "SUM(OUTPUT_" & ii & ") = 0 "
            Else
                strSql &= "AND SUM(OUTPUT_" & ii & ") = 0 "
            End If
        Next

        If m_joken.ArariRituNm <> "" Or m_joken.AvgTnkNm <> "" Then
            '「すべてのデータが0の場合」は条件にマッチさせない
            If strSql.Length = 0 Then
                strSql &= "SUM(TARGET_KIN) = 0 "
            Else
                strSql &= "AND SUM(TARGET_KIN) = 0 "
            End If
            ' The leading AND is always valid here, because the TARGET_KIN test has just been
            ' written.
            If m_joken.ArariRituNm <> "" Then
                strSql &= "AND SUM(GENKA) = 0 "
            End If
            If m_joken.AvgTnkNm <> "" Then
                strSql &= "AND SUM(SUR) = 0 "
            End If
        End If

        strSql = "HAVING NOT (" & strSql & ") "

        Return strSql

    End Function

    ' データテーブルの出力項目
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Rows are changed in place, and subtotal rows are inserted while the table is being
        ' walked. The result stays -255 unless the end of the Try block is reached, so a cancel or
        ' an exception returns -255 with PO_ErrMsg set.
        SetOtherValue = -255
        Try

            ' There is one accumulator for each subtotal level 3, 2 and 1, plus one for the grand
            ' total. Each holds the keys of the group it is currently summing.
            Dim objKei3 As New GoukeiStruct()
            Dim objKei2 As New GoukeiStruct()
            Dim objKei1 As New GoukeiStruct()
            Dim objKeiTtl As New GoukeiStruct()

            ' The grand total takes SYUKEI_CD1 from the last row. The caller calls this only when
            ' at least one row exists.
            objKeiTtl.Initialize(PO_dt.Rows(PO_dt.Rows.Count - 1).Item("SYUKEI_CD1"), "総合計", "", "", "", "")
            ' The computed columns are added at the end as Decimal and named from the conditions.
            ' They are filled row by row below.
            If m_joken.ArariRituNm <> "" Then PO_dt.Columns.Add(m_joken.ArariRituNm, Type.GetType("System.Decimal"))
            If m_joken.AvgTnkNm <> "" Then PO_dt.Columns.Add(m_joken.AvgTnkNm, Type.GetType("System.Decimal"))

            Dim i As Integer = 0
            ' Rows.Count is read again on every pass, because inserted subtotal rows make the
            ' table longer.
            Do While i < PO_dt.Rows.Count

                Dim drDt As DataRow = PO_dt.Rows(i)

                '-- 集計項目---------------------------------------
                For ii As Integer = 0 To 3
                    Dim strSyukeiCd As String = "SYUKEI_CD" & (ii + 1)

                    ' 年月・年月日のコードは表示用に整形する
                    If m_joken.SyukeiCdFmt(ii) = enmCdFormat.Ym Then
                        If drDt(strSyukeiCd).ToString.Trim <> "" Then
                            ' A code such as 202403 becomes "2024/03". CInt throws on a
                            ' non-numeric code, which ends in the Catch.
                            drDt(strSyukeiCd) = Format(CInt(drDt(strSyukeiCd)), "####/##")
                        End If
                    ElseIf m_joken.SyukeiCdFmt(ii) = enmCdFormat.Ymd Then
                        If drDt(strSyukeiCd).ToString.Trim <> "" Then
                            drDt(strSyukeiCd) = Com06_DayFmt(Com06_99toDD(drDt(strSyukeiCd).ToString))
                        End If
                    End If
                Next
                '---------------------------------------------------------

                ' 粗利率
                If m_joken.ArariRituNm <> "" Then
                    ' Detail rows get their ratio and average here from their own summed parts.
                    ' Subtotal and total rows get theirs through SetDataRow.
                    drDt(m_joken.ArariRituNm) = CalcArariRitu(drDt("TARGET_KIN"), drDt("GENKA"))
                End If

                ' 平均
                If m_joken.AvgTnkNm <> "" Then
                    drDt(m_joken.AvgTnkNm) = CalcAvgTnk(drDt("SUR"), drDt("TARGET_KIN"))
                End If

                '-- 合計 3
                If m_joken.GokeiOn(2) And m_joken.Syukei(3) <> 0 Then
                    ' A level-3 break is any change in CD1, CD2 or CD3 from the group being
                    ' summed. The finished subtotal is inserted at i, in front of the current
                    ' detail row, and i moves past it so it still points at drDt. At i = 0 no
                    ' group is finished yet, so the accumulator is only started.
                    If CStr(drDt.Item("SYUKEI_CD1")) <> objKei3.SyukeiCd1 _
                       Or CStr(drDt.Item("SYUKEI_CD2")) <> objKei3.SyukeiCd2 _
                       Or CStr(drDt.Item("SYUKEI_CD3")) <> objKei3.SyukeiCd3 Then
                        If i <> 0 Then
                            Dim drNew As DataRow = PO_dt.NewRow
                            objKei3.SetDataRow(3, drNew)
                            PO_dt.Rows.InsertAt(drNew, i)
                            i += 1
                        End If
                        objKei3.Initialize(drDt.Item("SYUKEI_CD1"), drDt.Item("SYUKEI_NM1"), _
                                           drDt.Item("SYUKEI_CD2"), drDt.Item("SYUKEI_NM2"), _
                                           drDt.Item("SYUKEI_CD3"), drDt.Item("SYUKEI_NM3"))
                    End If
                    objKei3.SetValueFromDataRow(drDt)
                End If

                '-- 合計 2
                If m_joken.GokeiOn(1) And m_joken.Syukei(2) <> 0 Then
                    ' Levels are checked from the innermost out, and each insert at i lands after
                    ' the one before it. When CD1 changes with all levels on, the table reads:
                    ' last detail, subtotal 3, subtotal 2, subtotal 1, new detail.
                    If CStr(drDt.Item("SYUKEI_CD1")) <> objKei2.SyukeiCd1 _
                     Or CStr(drDt.Item("SYUKEI_CD2")) <> objKei2.SyukeiCd2 Then
                        If i <> 0 Then
                            Dim drNew As DataRow = PO_dt.NewRow
                            objKei2.SetDataRow(2, drNew)
                            PO_dt.Rows.InsertAt(drNew, i)
                            i += 1
                        End If
                        objKei2.Initialize(drDt.Item("SYUKEI_CD1"), drDt.Item("SYUKEI_NM1"), _
                                           drDt.Item("SYUKEI_CD2"), drDt.Item("SYUKEI_NM2"), _
                                           "", "")
                    End If
                    objKei2.SetValueFromDataRow(drDt)
                End If


                '-- 合計 1
                If m_joken.GokeiOn(0) And m_joken.Syukei(1) <> 0 Then
                    ' Level 1 compares only CD1.
                    If CStr(drDt.Item("SYUKEI_CD1")) <> objKei1.SyukeiCd1 Then
                        If i <> 0 Then
                            Dim drNew As DataRow = PO_dt.NewRow
                            objKei1.SetDataRow(1, drNew)
                            PO_dt.Rows.InsertAt(drNew, i)
                            i += 1
                        End If
                        objKei1.Initialize(drDt.Item("SYUKEI_CD1"), drDt.Item("SYUKEI_NM1"), _
                                           "", "", "", "")
                    End If
                    objKei1.SetValueFromDataRow(drDt)
                End If

                ' The grand total adds every detail row, whichever subtotal levels are on.
                objKeiTtl.SetValueFromDataRow(drDt)

                ' After inserts, i has moved by one plus the number of rows inserted in front of
                ' this detail, so the next pass reads the next row from the query.
                i += 1

                ' The total passed here grows as subtotals are inserted.
                m_frmSyori.ShowProgress(1, i, PO_dt.Rows.Count)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    ' On cancel, the table keeps the subtotals inserted so far and has no total
                    ' row.
                    Exit Try
                End If
            Loop

            '-- 合計 3
            If m_joken.GokeiOn(2) And m_joken.Syukei(3) <> 0 Then
                ' The last open group at each level has not been written yet. They are written
                ' innermost first and then the grand total (level 0), so the table ends: subtotal
                ' 3, subtotal 2, subtotal 1, total.
                Dim drNew As DataRow = PO_dt.NewRow
                objKei3.SetDataRow(3, drNew)
                PO_dt.Rows.Add(drNew)
            End If

            '-- 合計 2
            If m_joken.GokeiOn(1) And m_joken.Syukei(2) <> 0 Then
                Dim drNew As DataRow = PO_dt.NewRow
                objKei2.SetDataRow(2, drNew)
                PO_dt.Rows.Add(drNew)
            End If

            '-- 合計 1
            If m_joken.GokeiOn(0) And m_joken.Syukei(1) <> 0 Then
                Dim drNew As DataRow = PO_dt.NewRow
                objKei1.SetDataRow(1, drNew)
                PO_dt.Rows.Add(drNew)
            End If

            Dim drTotal As DataRow = PO_dt.NewRow
            objKeiTtl.SetDataRow(0, drTotal)
            PO_dt.Rows.Add(drTotal)

            ' The 累計 names are output item names, and those match the column aliases set in
            ' MakeSql_SumOutput.
            Dim lstRuikei As New List(Of String)
            ' 累計の出力項目をリスト化
            For ii As Integer = 0 To m_joken.OutputItem.Count - 1
                If m_joken.OutputItem(ii).IndexOf("累計") >= 0 Then
                    lstRuikei.Add(m_joken.OutputItem(ii))
                End If
            Next
            ' 明細行の各累計にひとつ前の行の値を足し込む
            For jj As Integer = 1 To PO_dt.Rows.Count - 1
                For ii As Integer = 0 To lstRuikei.Count - 1
                    ' 前の行も今の行も合計行ではない場合のみ
                    If CInt(PO_dt.Rows(jj - 1)("KEI_FL")) = 0 And CInt(PO_dt.Rows(jj)("KEI_FL")) = 0 Then
                        PO_dt.Rows(jj)(lstRuikei(ii)) = CDec(PO_dt.Rows(jj - 1)(lstRuikei(ii))) + CDec(PO_dt.Rows(jj)(lstRuikei(ii)))
                    End If
                Next
            Next

            SetOtherValue = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this module's type and SetOtherValue.
            Dim objStackTrace As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
        objStackTrace.GetFrame(0).GetMethod.Name
        End Try
    End Function

End Module
