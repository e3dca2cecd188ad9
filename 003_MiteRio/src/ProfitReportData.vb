' Builds the profit report data for each customer and site. Two SQL fragments, one for sales and
' one for purchases, are built from the shared filter m_Joken and joined with UNION ALL. The
' combined rows are summed per customer, site and salesperson, and names are joined from the
' master tables. MakeDataTable_ByTanto then walks the sorted result and splits it into one
' DataTable per salesperson. Customer and salesperson subtotal rows and a final grand total row
' are inserted along the way. Every public entry point returns 0 on success and -255 on failure,
' with the error text passed back by reference.
Option Explicit On

Imports System.Text

Module ProfitReportData

#Region "変数定数定義"
    Public ReportDataSet As New DataSet          'データセット

    ''' <summary>
    ''' Search conditions read by both SQL builders. A field that is blank after Trim adds no
    ''' condition, so Initialize clears every filter.
    ''' </summary>
    Public Structure Joken
        Public Kikan_From As String         '期間(FROM)
        Public Kikan_To As String           '期間(TO)
        Public TokskCd As String            '得意先コード
        Public GenbaCd As String            '現場コード
        Public EigTntCd As String           '営業担当コード
        Public Sub Initialize()
            Kikan_From = ""
            Kikan_To = ""
            TokskCd = ""
            GenbaCd = ""
            EigTntCd = ""
        End Sub
    End Structure

#End Region

#Region "GetData(データ取得)"
    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PO_ds">返却データセット</param>
    ''' <param name="PO_ErrMsg">返却エラーメッセージ</param>
    ''' <returns>処理結果(0 = 処理OK/ 処理NG)</returns>
    ''' <remarks></remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        ' The failure code stays in place unless a step explicitly reaches success, so each Exit
        ' Try reports -255.
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT  ")
            ' Detail rows carry 0. The later steps mark customer subtotals 1, salesperson
            ' subtotals 2 and the grand total 3.
            strSQL.AppendLine(" 0 AS GOKEI_FL, ")
            strSQL.AppendLine(" B.*, ")
            ' IsNull keeps the name columns as strings, so the CStr calls in the break logic never
            ' receive DBNull when a master row is missing.
            strSQL.AppendLine(" IsNull(M32_B.TOKSK_RM, '') AS TOKSK_RM, ")
            strSQL.AppendLine(" IsNull(M33_B.GENBA_NM1, '') AS GENBA_NM1, ")
            strSQL.AppendLine(" IsNull(M29_B.TAN_RM, '') AS TAN_RM ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("---------------------------------- B ")
            strSQL.AppendLine("(")
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine(" A.TOKSK_CD, ")
            strSQL.AppendLine(" A.GENBA_CD, ")
            strSQL.AppendLine(" A.EIG_TNT_CD, ")
            strSQL.AppendLine(" SUM(A.URI_ZEIOFF) AS URI_ZEIOFF, ")
            strSQL.AppendLine(" SUM(A.GENKA) AS GENKA, ")
            strSQL.AppendLine(" SUM(A.SIR_ZEIOFF) AS SIR_ZEIOFF ")
            strSQL.AppendLine(" ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("(")
            strSQL.AppendLine("------------------------ ")
            ' Each branch fills the other branch's amount columns with 0, so the outer SUM merges
            ' sales and purchases for the same key. For example, sales of 1000 and 0 plus
            ' purchases of 0 and 400 give 1000 and 400.
            strSQL.AppendLine(MakeSQL_Uri())
            strSQL.AppendLine("------------------------ ")
            strSQL.AppendLine("UNION ALL ")
            strSQL.AppendLine("------------------------ ")
            strSQL.AppendLine(MakeSQL_Sir())
            strSQL.AppendLine("------------------------ ")
            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine(" GROUP BY A.TOKSK_CD, A.GENBA_CD, A.EIG_TNT_CD ")
            strSQL.AppendLine(") AS B ")
            strSQL.AppendLine("---------------------------------- B ")
            strSQL.AppendLine("LEFT JOIN M32_TOKSK AS M32_B ON ")
            strSQL.AppendLine(" M32_B.TOKSK_CD = B.TOKSK_CD AND  ")
            strSQL.AppendLine(" M32_B.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine("LEFT JOIN M33_GENBA AS M33_B ON ")
            strSQL.AppendLine(" M33_B.TOKSK_CD = B.TOKSK_CD AND  ")
            strSQL.AppendLine(" M33_B.GENBA_CD = B.GENBA_CD AND  ")
            strSQL.AppendLine(" M33_B.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
            strSQL.AppendLine("LEFT JOIN M29_TANTO AS M29_B ON ")
            strSQL.AppendLine(" M29_B.TAN_CD = B.EIG_TNT_CD AND  ")
            strSQL.AppendLine(" M29_B.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
            ' The break logic depends on this order. Rows for one salesperson must be contiguous,
            ' and within them rows for one customer must be contiguous.
            strSQL.AppendLine(" ORDER BY B.EIG_TNT_CD, B.TOKSK_CD, B.GENBA_CD  ")

            Dim ds As New DataSet
            ' A negative result from the adapter is treated as a read failure.
            If (gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "") < 0) Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If
            ' With no rows, the method reports success and adds no tables. This also guards
            ' MakeDataTable_ByTanto, which reads the last row unconditionally.
            If ds.Tables(0).Rows.Count = 0 Then
                lngRtn = 0
                Exit Try
            End If
            'データ振り分け
            If MakeDataTable_ByTanto(ds.Tables(0), PO_ds, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            lngRtn = 0
        Catch ex As Exception
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + currentFrame.GetMethod().ReflectedType.ToString + vbCrLf + currentFrame.GetMethod().Name
        End Try
        Return lngRtn
    End Function

#End Region

#Region "売上データSQL生成"
    ''' <summary>
    ''' 売上データSQL生成
    ''' </summary>
    ''' <returns>SQL</returns>
    ''' <remarks></remarks>
    Private Function MakeSQL_Uri() As String
        Dim strSQL As New StringBuilder
        Dim sqltmp As String = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D11.TOKSK_CD, ")
        strSQL.AppendLine(" D11.GENBA_CD, ")
        ' The salesperson comes from the customer master, not the sales slip, so every site of a
        ' customer falls under that customer's salesperson.
        strSQL.AppendLine(" IsNull(M32.EIG_TNT_CD, '') AS EIG_TNT_CD, ")
        strSQL.AppendLine(" SUM(IsNull(D12.ZEIOFF, 0)) AS URI_ZEIOFF, ")
        ' Cost is counted only for lines with an empty supplier code. A header with no body lines
        ' yields a NULL supplier, which fails the comparison and adds 0.
        strSQL.AppendLine(" SUM(CASE WHEN D12.SIRSK_CD = '' THEN IsNull(D12.GENKA, 0) ELSE 0 END) AS GENKA, ")
        strSQL.AppendLine(" 0 AS SIR_ZEIOFF ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D11_URI_HD AS D11 ")
        strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON  ")
        strSQL.AppendLine("  D12.DATA_NO = D11.DATA_NO AND ")
        strSQL.AppendLine("  D12.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON  ")
        strSQL.AppendLine("  M32.TOKSK_CD = D11.TOKSK_CD AND ")
        strSQL.AppendLine("  M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        ' Each optional condition ends in AND, and the company condition always closes the chain.
        ' This keeps the clause valid for any combination of filters.
        strSQL.AppendLine("WHERE ")

        If m_Joken.Kikan_From.Trim <> "" Then
            ' The period is compared against the closing date, and the input first passes through
            ' Com06.Com06_DDto99.
            strSQL.AppendLine("  D11.SIME_YMD >= '" & EscapeSql(Com06.Com06_DDto99(m_Joken.Kikan_From.Trim)) & "' AND ")
        End If
        If m_Joken.Kikan_To.Trim <> "" Then
            strSQL.AppendLine("  D11.SIME_YMD <= '" & EscapeSql(Com06.Com06_DDto99(m_Joken.Kikan_To.Trim)) & "' AND ")
        End If
        If m_Joken.TokskCd.Trim <> "" Then
            strSQL.AppendLine("  D11.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd.Trim) & "' AND ")
        End If
        If m_Joken.GenbaCd.Trim <> "" Then
            strSQL.AppendLine("  D11.GENBA_CD = '" & EscapeSql(m_Joken.GenbaCd.Trim) & "' AND ")
        End If
        If m_Joken.EigTntCd.Trim <> "" Then
            ' The filter tests the raw master column, so customers without a master row drop out
            ' whenever a salesperson filter is set.
            strSQL.AppendLine("  M32.EIG_TNT_CD = '" & EscapeSql(m_Joken.EigTntCd.Trim) & "' AND ")
        End If
        strSQL.AppendLine("  D11.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        strSQL.AppendLine("GROUP BY D11.TOKSK_CD, D11.GENBA_CD, M32.EIG_TNT_CD ")

        sqltmp = strSQL.ToString

        Return sqltmp

    End Function

#End Region

#Region "支払データSQL生成"
    ''' <summary>
    ''' 支払データSQL生成
    ''' </summary>
    ''' <returns>SQL</returns>
    ''' <remarks></remarks>
    Private Function MakeSQL_Sir() As String
        Dim strSQL As New StringBuilder
        Dim sqltmp As String = ""

        strSQL.Length = 0
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" D31.TOKSK_CD, ")
        strSQL.AppendLine(" D31.GENBA_CD, ")
        strSQL.AppendLine(" IsNull(M32.EIG_TNT_CD, '') AS EIG_TNT_CD, ")
        strSQL.AppendLine(" 0 AS URI_ZEIOFF, ")
        strSQL.AppendLine(" 0 AS GENKA, ")
        strSQL.AppendLine(" SUM(IsNull(D32.ZEIOFF, 0)) AS SIR_ZEIOFF ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" D31_SIR_HD AS D31 ")
        strSQL.AppendLine(" LEFT JOIN D32_SIR_BD AS D32 ON  ")
        strSQL.AppendLine("  D32.DATA_NO = D31.DATA_NO AND ")
        strSQL.AppendLine("  D32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON  ")
        strSQL.AppendLine("  M32.TOKSK_CD = D31.TOKSK_CD AND ")
        strSQL.AppendLine("  M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        strSQL.AppendLine("WHERE ")
        ' Purchases with no customer code are excluded, since they cannot be assigned to a site.
        strSQL.AppendLine("  D31.TOKSK_CD <> '' AND ")
        If m_Joken.Kikan_From.Trim <> "" Then
            ' Here the period is compared against the slip date using the trimmed input as typed,
            ' with no Com06 conversion.
            strSQL.AppendLine("  D31.DEN_YMD >= '" & EscapeSql(m_Joken.Kikan_From.Trim) & "' AND ")
        End If
        If m_Joken.Kikan_To.Trim <> "" Then
            strSQL.AppendLine("  D31.DEN_YMD <= '" & EscapeSql(m_Joken.Kikan_To.Trim) & "' AND ")
        End If
        If m_Joken.TokskCd.Trim <> "" Then
            strSQL.AppendLine("  D31.TOKSK_CD = '" & EscapeSql(m_Joken.TokskCd.Trim) & "' AND ")
        End If
        If m_Joken.GenbaCd.Trim <> "" Then
            strSQL.AppendLine("  D31.GENBA_CD = '" & EscapeSql(m_Joken.GenbaCd.Trim) & "' AND ")
        End If
        If m_Joken.EigTntCd.Trim <> "" Then
            strSQL.AppendLine("  M32.EIG_TNT_CD = '" & EscapeSql(m_Joken.EigTntCd.Trim) & "' AND ")
        End If
        strSQL.AppendLine("  D31.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "'")
        strSQL.AppendLine("GROUP BY D31.TOKSK_CD, D31.GENBA_CD, M32.EIG_TNT_CD ")

        sqltmp = strSQL.ToString

        Return sqltmp

    End Function

#End Region

#Region "SQL文字列エスケープ"
    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="value">対象文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    ''' <remarks></remarks>
    Private Function EscapeSql(ByVal value As String) As String
        ' Doubles each single quote so the value stays inside its literal; for example, A'B
        ' becomes A''B.
        Return Replace(value, "'", "''")
    End Function

#End Region

#Region "データテーブル作成(担当者でBreak)"
    ''' <summary>
    ''' データテーブル作成(担当者でBreak)
    ''' </summary>
    ''' <param name="PO_dtTmp">返却データテーブル</param>
    ''' <returns>処理結果(0 = 処理OK/ 処理NG)</returns>
    ''' <remarks></remarks>
    Private Function MakeDataTable_ByTanto(ByRef PO_dtTmp As DataTable, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Arrays indexed 0 sales excluding tax, 1 cost, 2 purchases excluding tax. The three
        ' arrays hold running totals for the current customer, the current salesperson, and the
        ' whole report.
        Dim lngRtn As Integer = -255
        Dim GokeiKin(2) As Decimal              '合計金額
        Dim GokeiKin_Tanto(2) As Decimal        '合計金額
        Dim GokeiKin_TotalAll(2) As Decimal     '合計金額

        Try
            PO_ErrMsg = ""
            '合計金額初期化
            Initialize_GokeiKin(GokeiKin)
            Initialize_GokeiKin(GokeiKin_Tanto)
            Initialize_GokeiKin(GokeiKin_TotalAll)

            Dim drWork_Tanto As DataRow
            ' Clone copies only the schema. Each salesperson gets a fresh empty table with the
            ' same columns.
            Dim dtWork_Tanto As DataTable = PO_dtTmp.Clone '担当者毎出力用
            Dim lastRow As Integer
            Dim dr As DataRow
            For r As Integer = 0 To PO_dtTmp.Rows.Count - 1
                dr = PO_dtTmp.Rows(r)

                ' Breaks are detected by comparing a row with the one before it, so the first row
                ' cannot trigger one.
                If r <> 0 Then

                    ' The customer break is checked before the salesperson break. When both change
                    ' on the same row, the customer subtotal therefore lands inside the
                    ' salesperson table that is ending, ahead of that salesperson's subtotal.
                    If CStr(dr("TOKSK_CD")).Trim <> CStr(PO_dtTmp.Rows(r - 1)("TOKSK_CD")).Trim Then
                        '得意先小計レコード追加
                        drWork_Tanto = dtWork_Tanto.NewRow()
                        Initialize_DataRow(PO_dtTmp, drWork_Tanto)
                        ' The label comes from the previous row, because that row belongs to the
                        ' group that just ended.
                        drWork_Tanto("TOKSK_RM") = CStr(PO_dtTmp.Rows(r - 1)("TOKSK_RM")).Trim & "　" & "計"
                        drWork_Tanto("GOKEI_FL") = 1
                        drWork_Tanto("URI_ZEIOFF") = GokeiKin(0)
                        drWork_Tanto("GENKA") = GokeiKin(1)
                        drWork_Tanto("SIR_ZEIOFF") = GokeiKin(2)
                        dtWork_Tanto.Rows.Add(drWork_Tanto)
                        '得意先計クリア
                        Initialize_GokeiKin(GokeiKin)
                    End If

                    If CStr(dr("EIG_TNT_CD")).Trim <> CStr(PO_dtTmp.Rows(r - 1)("EIG_TNT_CD")).Trim Then
                        '担当者小計レコード追加
                        drWork_Tanto = dtWork_Tanto.NewRow()
                        Initialize_DataRow(PO_dtTmp, drWork_Tanto)
                        drWork_Tanto("TOKSK_RM") = CStr(PO_dtTmp.Rows(r - 1)("TAN_RM")).Trim & "　" & "計"
                        drWork_Tanto("GOKEI_FL") = 2
                        drWork_Tanto("URI_ZEIOFF") = GokeiKin_Tanto(0)
                        drWork_Tanto("GENKA") = GokeiKin_Tanto(1)
                        drWork_Tanto("SIR_ZEIOFF") = GokeiKin_Tanto(2)
                        dtWork_Tanto.Rows.Add(drWork_Tanto)
                        '担当者小計クリア
                        dtWork_Tanto.TableName = CStr(PO_dtTmp.Rows(r - 1)("TAN_RM")).Trim
                        PO_ds.Tables.Add(dtWork_Tanto)
                        dtWork_Tanto = PO_dtTmp.Clone
                        Initialize_GokeiKin(GokeiKin_Tanto)
                    End If

                End If

                ' Amounts are added only after the break checks. This way the current row opens
                ' the new group instead of closing the old one. Example: with rows T1/C1, T1/C2
                ' and T2/C3, row 1 closes C1, and row 2 closes C2 and then T1.
                AddGokeiKin(dr, GokeiKin)               '得意先合計金額
                AddGokeiKin(dr, GokeiKin_Tanto)         '担当者合計金額
                AddGokeiKin(dr, GokeiKin_TotalAll)      '総合計金額

                dtWork_Tanto.ImportRow(dr)

            Next

            ' The last row always exists here, because GetData does not call this method with an
            ' empty table.
            lastRow = PO_dtTmp.Rows.Count - 1

            '得意先小計
            drWork_Tanto = dtWork_Tanto.NewRow()
            Initialize_DataRow(PO_dtTmp, drWork_Tanto)
            drWork_Tanto("TOKSK_RM") = CStr(PO_dtTmp.Rows(lastRow)("TOKSK_RM")).Trim & "　" & "計"
            drWork_Tanto("GOKEI_FL") = 1
            drWork_Tanto("URI_ZEIOFF") = GokeiKin(0)
            drWork_Tanto("GENKA") = GokeiKin(1)
            drWork_Tanto("SIR_ZEIOFF") = GokeiKin(2)
            dtWork_Tanto.Rows.Add(drWork_Tanto)

            '担当者小計
            drWork_Tanto = dtWork_Tanto.NewRow()
            Initialize_DataRow(PO_dtTmp, drWork_Tanto)
            drWork_Tanto("TOKSK_RM") = CStr(PO_dtTmp.Rows(lastRow)("TAN_RM")).Trim & "　" & "計"
            drWork_Tanto("GOKEI_FL") = 2
            drWork_Tanto("URI_ZEIOFF") = GokeiKin_Tanto(0)
            drWork_Tanto("GENKA") = GokeiKin_Tanto(1)
            drWork_Tanto("SIR_ZEIOFF") = GokeiKin_Tanto(2)
            dtWork_Tanto.Rows.Add(drWork_Tanto)
            dtWork_Tanto.TableName = CStr(PO_dtTmp.Rows(lastRow)("TAN_RM")).Trim

            '総合計
            drWork_Tanto = dtWork_Tanto.NewRow()
            Initialize_DataRow(PO_dtTmp, drWork_Tanto)
            drWork_Tanto("TOKSK_RM") = "総合計"
            drWork_Tanto("GOKEI_FL") = 3
            drWork_Tanto("URI_ZEIOFF") = GokeiKin_TotalAll(0)
            drWork_Tanto("GENKA") = GokeiKin_TotalAll(1)
            drWork_Tanto("SIR_ZEIOFF") = GokeiKin_TotalAll(2)
            dtWork_Tanto.Rows.Add(drWork_Tanto)

            PO_ds.Tables.Add(dtWork_Tanto)
            lngRtn = 0
        Catch ex As Exception
            Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + currentFrame.GetMethod().ReflectedType.ToString + vbCrLf + currentFrame.GetMethod().Name
        End Try
        Return lngRtn
    End Function

#End Region

#Region "データ集計値初期化処理"
    ''' <summary>
    ''' データ集計値初期化処理
    ''' </summary>
    ''' <param name="PO_dr">返却データ行</param>
    ''' <remarks></remarks>
    Private Sub Initialize_DataRow(ByRef PI_dt As DataTable, ByRef PO_dr As DataRow)
        '合計行初期化
        For i As Integer = 0 To PI_dt.Columns.Count - 1
            ' Only string and decimal columns are cleared. Columns of any other type, such as a
            ' GOKEI_FL typed as an integer by the SQL literal, stay DBNull until the caller sets
            ' them.
            Select Case PI_dt.Columns(i).DataType.ToString
                Case "System.String"    '文字列型
                    PO_dr(i) = ""
                Case "System.Decimal"   '数字型
                    PO_dr(i) = 0
            End Select
        Next
    End Sub

#End Region

#Region "合計金額初期化処理"
    ''' <summary>
    ''' 合計金額初期化処理
    ''' </summary>
    ''' <param name="PO_kei">返却データ配列</param>
    ''' <remarks></remarks>
    Private Sub Initialize_GokeiKin(ByRef PO_kei() As Decimal)

        PO_kei(0) = 0
        PO_kei(1) = 0
        PO_kei(2) = 0

    End Sub

#End Region

#Region "配列に合計金額を設定"
    ''' <summary>
    ''' 配列に合計金額を設定
    ''' </summary>
    ''' <param name="PO_kei">返却データ行</param>
    ''' <remarks></remarks>
    Private Sub AddGokeiKin(ByRef PI_dr As DataRow, ByRef PO_kei() As Decimal)
        ' CDec throws on DBNull. The amount columns come from SUMs over values already wrapped in
        ' IsNull, so detail rows carry numbers.
        PO_kei(0) += CDec(PI_dr("URI_ZEIOFF"))
        PO_kei(1) += CDec(PI_dr("GENKA"))
        PO_kei(2) += CDec(PI_dr("SIR_ZEIOFF"))
    End Sub
#End Region


End Module
