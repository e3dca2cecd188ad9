' Collects the rows for a slip print, either from inspection detail rows whose sales data number
' is still 0 or from maintenance sales data, filtered by the search conditions in m_Joken. GetData
' picks Read_Kensyu or Read_SeibiUri by SyoriType, then counts the distinct KENSYU_DATA_NO slips
' in the result into m_DenpyoSu. Both readers build three SELECTs, one each for the Messon, Zenson
' and Seibi sub-lines, map their different source columns onto shared SUB_* names, join them with
' UNION ALL and sort them so that each slip's rows sit together. Failures return -255 with a
' message in PO_ErrMsg, and success returns 0.
Imports System.Text

Module MDL_LU05_001
    ''' <summary>
    ''' Search conditions read by both readers. Every string field is passed to Trim, so none may be
    ''' Nothing; Initialize sets each one. A blank field adds no condition.
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Mi sends GetData to Read_Kensyu, and any other value sends it to Read_SeibiUri.
        ''' </summary>
        Public SyoriType As enmSeibiUriType
        ''' <summary>
        ''' Passed through CDec and written into the SQL without quotes, so a value that is not a
        ''' number makes the reader fail with -255.
        ''' </summary>
        Public KensyuNo As String                           '検収№
        ''' <summary>
        ''' Used only by Read_SeibiUri, and converted with CDec in the same way as KensyuNo.
        ''' </summary>
        Public SeibiUriNo As String                         '整備売上№
        ''' <summary>
        ''' Compared as text against the stored change date with &gt;= and &lt;=, so both bounds are
        ''' inclusive and the value must use the stored column's text form.
        ''' </summary>
        Public HenkYmdFr As String                          '変更日（自）
        Public HenkYmdTo As String                          '変更日（至）
        ''' <summary>
        ''' The sales-date range is applied only in Read_SeibiUri, against the sales header's
        ''' URI_YMD.
        ''' </summary>
        Public SeibUriYmdFr As String                       '整備売上日（自）
        Public SeibUriYmdTo As String                       '整備売上日（至）
        Public TokskCd As String                            '得意先CD
        ''' <summary>
        ''' Matched as a substring of either site name column, not as a code.
        ''' </summary>
        Public GenbaNm As String                            '現場名
        Public KensyuTanCd As String                        '検収担当者CD
        ''' <summary>
        ''' Filters on the sales header's staff, and only in Read_SeibiUri.
        ''' </summary>
        Public SeibiUriTanCd As String                      '整備売上担当者CD
        ''' <summary>
        ''' Filters JIGYOU_CD on the header of whichever data is read: the inspection header or the
        ''' sales header.
        ''' </summary>
        Public JigyouCd As String                           '事業所CD

        ''' <summary>
        ''' Resets to the unprocessed mode with every filter blank. Only the office code can start
        ''' out filled.
        ''' </summary>
        Public Sub Initialize()
            '処理区分：初期表示
            SyoriType = enmSeibiUriType.Mi

            '検収№：空文字
            KensyuNo = ""
            '整備売上№：空文字
            SeibiUriNo = ""
            '変更日（自）：空文字
            HenkYmdFr = ""
            '変更日（至）：空文字
            HenkYmdTo = ""
            '整備売上日（自）：空文字
            SeibUriYmdFr = ""
            '整備売上日（至）：空文字
            SeibUriYmdTo = ""
            '得意先CD：空文字
            TokskCd = ""
            '現場名：空文字
            GenbaNm = ""
            '検収担当者CD：空文字
            KensyuTanCd = ""
            '整備売上担当者CD：空文字
            SeibiUriTanCd = ""

            '事業所CD：空文字（運用による）
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' When the office setting asks for the login office, searches start limited to the
                ' office in FK01.gstrInpJigyou.
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
        End Sub

    End Structure

    ''' <summary>
    ''' These values are written into the SQL as the SeibiKbn literal and are the last sort key.
    ''' Within one detail line, Messon (0) sorts before Zenson (1) and Seibi (2), so renumbering
    ''' them changes the output order.
    ''' </summary>
    Public Enum enmSeibiKbn
        Messon      '0
        Zenson      '1
        Seibi       '2
    End Enum

    Public Enum enmSeibiUriType
        Mi          '0
        Sumi        '1
    End Enum

    ''' <summary>
    ''' Recomputed by every GetData call. It is reset to 0 first, so a run that fails before
    ''' counting leaves 0 rather than the previous count.
    ''' </summary>
    Public m_DenpyoSu As Integer    '帳票印刷対象伝票数

    'SQL文字列リテラル用のエスケープ
    Private Function SqlStr(ByVal value As String) As String
        ' A Nothing value becomes an empty literal instead of throwing.
        If value Is Nothing Then Return ""
        ' Doubling each single quote keeps the value inside its quoted SQL literal, so a'b becomes
        ' a''b. The % and _ characters are left alone, so in the LIKE conditions they still act as
        ' wildcards.
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure. On success PO_ds holds the rows and m_DenpyoSu
    ''' holds the slip count. A reader's failure message is passed back unchanged.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sql As New StringBuilder
        ' Default failure code. It becomes 0 only after every step has completed.
        Dim ret As Integer = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            m_DenpyoSu = 0

            ' The incoming DataSet is disposed and replaced. Because PO_ds is ByRef, the caller
            ' receives the new object, while any other reference still points at the disposed one.
            If PO_ds Is Nothing = False Then
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet

            '----------------------------------------------
            '処理区分
            '----------------------------------------------
            If m_Joken.SyoriType = enmSeibiUriType.Mi Then
                '未処理 の場合は、検収データからデータを抽出する
                If Read_Kensyu(PO_ds, PO_ErrMsg) < 0 Then Return ret

            Else
                '処理済の場合は、整備売上データよりデータを抽出する
                If Read_SeibiUri(PO_ds, PO_ErrMsg) < 0 Then Return ret

            End If

            '帳票印刷対象伝票（検収№単位）の件数をカウント
            If PO_ds.Tables(0).Rows.Count > 0 Then
                ' An empty result leaves the count at 0, and the loop below does not run.
                m_DenpyoSu = 1
            End If

            '検収№でブレイクした件数をカウント
            For krec As Integer = 1 To PO_ds.Tables(0).Rows.Count - 1
                ' Each row whose KENSYU_DATA_NO differs from the previous row starts a new slip.
                ' For example, rows 5,5,7,9,9 give 1 plus two breaks, which is 3. This depends on
                ' the readers' ORDER BY keeping one slip's rows adjacent. A DBNull value makes
                ' CInt throw, which ends in -255.
                If CInt(PO_ds.Tables(0).Rows(krec - 1)("KENSYU_DATA_NO")) <> CInt(PO_ds.Tables(0).Rows(krec)("KENSYU_DATA_NO")) Then
                    m_DenpyoSu += 1
                End If
            Next

            ret = 0

        Catch ex As Exception
            ' Frame 0 of a trace created here is the current method, so the message adds this
            ' module's type and method name after the exception text.
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Reads the inspection rows that have no sales yet into PO_ds with one UNION ALL query. It
    ''' returns 0, or -255 with PO_ErrMsg set. PO_ds is filled as passed in, which is why GetData
    ''' hands it a fresh DataSet.
    ''' </summary>
    Public Function Read_Kensyu(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sql As New StringBuilder
        Dim SelSql As New List(Of String)
        Dim Sql_Union As New StringBuilder
        Dim ret As Integer = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            ' One pass per sub-line kind: 0 is Messon, 1 is Zenson and 2 is Seibi. sql is cleared
            ' at the start of each pass, and its text is saved into SelSql at the end.
            For i As Integer = 0 To 2 Step 1
                sql.Length = 0

                sql.AppendLine("SELECT ")

                ' The column list must keep the same count and order in all three passes. UNION
                ' ALL matches columns by position and takes the column names from the first
                ' SELECT.
                sql.AppendLine(" H.KENSYU_DATA_NO, ")                                 '<KENSYU_DATA_NO>検収データ№</KENSYU_DATA_NO>
                sql.AppendLine(" H.KENSYU_NO, ")                                      '<KENSYU_NO>検収№</KENSYU_NO>
                sql.AppendLine(" H.TOKSK_CD, ")                                       '<TOKSK_CD>得意先CD</TOKSK_CD>
                sql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")              '<TOKSK_RM>得意先略名</TOKSK_RM>
                sql.AppendLine(" H.GENBA_CD, ")                                       '<GENBA_CD>現場CD</GENBA_CD>
                sql.AppendLine(" IsNull(GE.GENBA_NM1, '') AS GENBA_NM1, ")            '<GENBA_NM1>現場名１</GENBA_NM1>
                sql.AppendLine(" IsNull(GE.GENBA_NM2, '') AS GENBA_NM2, ")            '<GENBA_NM2>現場名２</GENBA_NM2>
                sql.AppendLine(" H.HENK_YMD, ")                                       '<HENK_YMD>変更日</HENK_YMD>
                sql.AppendLine(" H.TAN_CD AS KENSYU_TAN_CD, ")                        '<KENSYU_TAN_CD>検収担当者</KENSYU_TAN_CD>
                sql.AppendLine(" IsNull(TN.TAN_RM, '') AS KENSYU_TAN_RM, ")           '<KENSYU_TAN_RM>検収担当者略名</KENSYU_TAN_RM>

                sql.AppendLine(" B.KENSYU_MEI_SEQ, ")                                 '<KENSYU_MEI_SEQ>検収明細№</KENSYU_MEI_SEQ>
                sql.AppendLine(" B.HIN_CD, ")                                         '<HIN_CD>品名CD</HIN_CD>
                sql.AppendLine(" B.HIN_NM1, ")                                        '<HIN_NM1>品名１</HIN_NM1>
                sql.AppendLine(" B.KIKAKU, ")                                         '<KIKAKU>規格</KIKAKU>

                ' Messon and Zenson values are column groups on the inspection body row itself.
                ' Each body row therefore yields at most one row per kind, with KENSYU_LINE_NO 0,
                ' and its unit price fills both SUB_TANKA and SUB_GENTANKA.
                If i = 0 Then
                    'm整備
                    sql.AppendLine(" 0 AS KENSYU_LINE_NO, ")
                    sql.AppendLine(" " & CType(enmSeibiKbn.Messon, Integer) & " AS SeibiKbn, ")
                    sql.AppendLine(" B.MESSON_HIN_NM AS SUB_HIN_NM, ")
                    sql.AppendLine(" B.MESSON_SUR AS SUB_SUR, ")
                    sql.AppendLine(" B.MESSON_TANKA AS SUB_TANKA, ")
                    sql.AppendLine(" B.MESSON_TANKA AS SUB_GENTANKA, ")
                    sql.AppendLine(" B.MESSON_SIRSK_CD AS SUB_SIRSK_CD, ")
                    sql.AppendLine(" B.MESSON_BIKOU AS SUB_BIKOU, ")

                ElseIf i = 1 Then
                    '前整備
                    sql.AppendLine(" 0 AS KENSYU_LINE_NO, ")
                    sql.AppendLine(" " & CType(enmSeibiKbn.Zenson, Integer) & " AS SeibiKbn, ")
                    sql.AppendLine(" B.ZENSON_HIN_NM AS SUB_HIN_NM, ")
                    sql.AppendLine(" B.ZENSON_SUR AS SUB_SUR, ")
                    sql.AppendLine(" B.ZENSON_TANKA AS SUB_TANKA, ")
                    sql.AppendLine(" B.ZENSON_TANKA AS SUB_GENTANKA, ")
                    sql.AppendLine(" B.ZENSON_SIRSK_CD AS SUB_SIRSK_CD, ")
                    sql.AppendLine(" B.ZENSON_BIKOU AS SUB_BIKOU, ")

                Else
                    '整備
                    sql.AppendLine(" IsNull(B_Seibi.KENSYU_LINE_NO, 0) AS KENSYU_LINE_NO, ")
                    ' Seibi rows come from a separate line table, one row per line. They keep
                    ' their own line number and use IsNull defaults for absent values.
                    sql.AppendLine(" " & CType(enmSeibiKbn.Seibi, Integer) & " AS SeibiKbn, ")
                    sql.AppendLine(" IsNull(B_Seibi.HIN_NM, '') AS SUB_HIN_NM, ")
                    sql.AppendLine(" IsNull(B_Seibi.SUR, 0) AS SUB_SUR, ")
                    sql.AppendLine(" IsNull(B_Seibi.TANKA, 0) AS SUB_TANKA, ")
                    sql.AppendLine(" IsNull(B_Seibi.GENTANKA, 0) AS SUB_GENTANKA, ")
                    sql.AppendLine(" IsNull(B_Seibi.SIRSK_CD, '') AS SUB_SIRSK_CD, ")
                    sql.AppendLine(" IsNull(B_Seibi.BIKOU, '') AS SUB_BIKOU, ")
                End If

                ' The last select column has no trailing comma, so each branch above must end its
                ' final column with a comma.
                sql.AppendLine(" IsNull(SK.SIRSK_RM,'') AS SUB_SIRSK_RM ")             '<SUB_SIRSK_RM>詳細行.仕入先略名</SUB_SIRSK_RM>

                sql.AppendLine("FROM ")

                If i = 0 Then
                    ' Messon and Zenson start from the body table and look up the supplier short
                    ' name through that kind's own supplier code column.
                    sql.AppendLine(" D54_KENSYU_BD AS B ")

                    sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS H ON ")
                    sql.AppendLine("  H.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND ")
                    sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                    sql.AppendLine("  SK.SIRSK_CD = B.MESSON_SIRSK_CD AND ")
                    sql.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                ElseIf i = 1 Then
                    sql.AppendLine(" D54_KENSYU_BD AS B ")

                    sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS H ON ")
                    sql.AppendLine("  H.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND ")
                    sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                    sql.AppendLine("  SK.SIRSK_CD = B.ZENSON_SIRSK_CD AND ")
                    sql.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                Else
                    ' The Seibi pass starts from the line table and reaches the body and header
                    ' through LEFT JOINs, linking on both KENSYU_DATA_NO and KENSYU_MEI_SEQ.
                    sql.AppendLine(" D54_KENSYU_BD_SEIBI AS B_Seibi  ")

                    sql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS B ON ")
                    sql.AppendLine("  B.KENSYU_DATA_NO = B_Seibi.KENSYU_DATA_NO AND ")
                    sql.AppendLine("  B.KENSYU_MEI_SEQ = B_Seibi.KENSYU_MEI_SEQ AND ")
                    sql.AppendLine("  B.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS H ON ")
                    sql.AppendLine("  H.KENSYU_DATA_NO = B_Seibi.KENSYU_DATA_NO AND ")
                    sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                    sql.AppendLine("  SK.SIRSK_CD = B_Seibi.SIRSK_CD AND ")
                    sql.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                End If

                ' These joins are shared by all passes, and each is limited to company gstrKaiCd.
                ' A customer, site or staff row that is absent gives '' through IsNull in the
                ' select list.
                sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON  ")
                sql.AppendLine("  HN.HIN_CD = B.HIN_CD AND ")
                sql.AppendLine("  HN.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sql.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND ")
                sql.AppendLine("  TK.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
                sql.AppendLine("  GE.TOKSK_CD = H.TOKSK_CD AND ")
                sql.AppendLine("  GE.GENBA_CD = H.GENBA_CD AND ")
                sql.AppendLine("  GE.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                sql.AppendLine("  TN.TAN_CD = H.TAN_CD AND ")
                sql.AppendLine("  TN.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON  ")
                sql.AppendLine("  JG.JIGYOU_CD = H.JIGYOU_CD AND ")
                sql.AppendLine("  JG.KAISYA_CD = '" & gstrKaiCd & "' ")

                'WHERE
                sql.AppendLine("WHERE ")
                'm整備検収数=0は印字しない
                If i = 0 Then
                    ' Keeps only Messon values with a non-zero quantity whose sales data number is
                    ' still 0.
                    sql.AppendLine(" B.MESSON_SUR <> 0 AND ")
                    sql.AppendLine(" B.MESSON_SEIBIURI_DATA_NO = 0 AND ")

                ElseIf i = 1 Then
                    '前整備検収数=0は印字しない
                    sql.AppendLine(" B.ZENSON_SUR <> 0 AND ")
                    sql.AppendLine(" B.ZENSON_SEIBIURI_DATA_NO = 0 AND ")

                Else
                    ' Seibi lines have no quantity test; only the body's Seibi sales data number
                    ' must be 0.
                    sql.AppendLine(" B.SEIBI_SEIBIURI_DATA_NO = 0 AND ")

                End If

                ' Each optional filter ends in AND, so the company condition appended last must
                ' stay last to close the clause. Because these filters test H and GE columns, rows
                ' with no matching header or site drop out whenever such a filter is set.
                If m_Joken.HenkYmdFr.Trim <> "" Then
                    sql.AppendLine(" H.HENK_YMD >= '" & SqlStr(m_Joken.HenkYmdFr) & "' AND ")
                End If
                If m_Joken.HenkYmdTo.Trim <> "" Then
                    sql.AppendLine(" H.HENK_YMD <= '" & SqlStr(m_Joken.HenkYmdTo) & "' AND ")
                End If

                If m_Joken.KensyuNo.Trim <> "" Then
                    ' CDec throws on text that is not a number. The Catch below turns that into
                    ' -255 with the exception message.
                    sql.AppendLine(" H.KENSYU_NO = " & CDec(m_Joken.KensyuNo) & " AND ")
                End If

                If m_Joken.TokskCd.Trim <> "" Then
                    sql.AppendLine(" H.TOKSK_CD = '" & SqlStr(m_Joken.TokskCd) & "' AND ")
                End If
                If m_Joken.GenbaNm.Trim <> "" Then
                    ' Substring match on either site name. The N prefix makes the pattern a
                    ' Unicode literal.
                    sql.AppendLine(" (GE.GENBA_NM1 LIKE N'%" & SqlStr(m_Joken.GenbaNm) & "%' OR ")
                    sql.AppendLine("  GE.GENBA_NM2 LIKE N'%" & SqlStr(m_Joken.GenbaNm) & "%') AND ")
                End If

                If m_Joken.KensyuTanCd.Trim <> "" Then
                    sql.AppendLine(" H.TAN_CD = '" & SqlStr(m_Joken.KensyuTanCd) & "' AND ")
                End If

                If m_Joken.JigyouCd.Trim <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.JigyouCd) & "' AND ")
                End If

                ' The company condition is placed on each pass's driving table, and it has no AND
                ' because it closes the WHERE clause.
                If i = 0 Then
                    sql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
                ElseIf i = 1 Then
                    sql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
                Else
                    sql.AppendLine(" B_Seibi.KAISYA_CD = '" & gstrKaiCd & "' ")
                End If
                ' The finished SELECT is stored, and sql is reused for the next pass.
                SelSql.Add(sql.ToString)
            Next

            Sql_Union.Length = 0
            ' Each SELECT is wrapped in parentheses and joined by UNION ALL, which keeps duplicate
            ' rows. The ORDER BY after the last one sorts the combined result by the column
            ' aliases.
            For Seq As Integer = 0 To SelSql.Count - 1 Step 1
                If Seq <> 0 Then
                    Sql_Union.AppendLine("UNION ALL")
                End If
                Sql_Union.AppendLine("(" & SelSql(Seq).ToString & ")")
            Next

            Sql_Union.AppendLine("ORDER BY ")
            ' Sorts by customer and site, then by slip, detail and line, with SeibiKbn last.
            ' GetData's slip count depends on the rows of one KENSYU_DATA_NO being adjacent.
            Sql_Union.AppendLine(" TOKSK_CD ASC, GENBA_CD ASC, ")
            Sql_Union.AppendLine(" KENSYU_DATA_NO ASC, KENSYU_MEI_SEQ ASC, KENSYU_LINE_NO ASC, SeibiKbn ASC ")

            ' A negative return from ExecuteAdapter is treated as failure and gets a fixed
            ' message. GetData reads the result from Tables(0).
            If gcnnMain.ExecuteAdapter(Sql_Union.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "検収データの取得に失敗しました"
                Return ret
            End If

            ret = 0

        Catch ex As Exception
            ' Frame 0 names this method, so the caller can tell which reader raised the exception.
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Reads existing maintenance sales rows using the same three-pass UNION ALL shape as
    ''' Read_Kensyu. It adds inspection header and body values looked up through the sales body's
    ''' KENSYU_DATA_NO and KENSYU_MEI_SEQ, and returns 0 or -255.
    ''' </summary>
    Public Function Read_SeibiUri(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sql As New StringBuilder
        Dim SelSql As New List(Of String)
        Dim Sql_Union As New StringBuilder
        Dim ret As Integer = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            For i As Integer = 0 To 2 Step 1
                sql.Length = 0

                sql.AppendLine("SELECT ")

                ' The inspection columns come through LEFT JOINs, so IsNull gives 0 or '' when no
                ' inspection row matches.
                sql.AppendLine(" IsNull(KenH.KENSYU_NO, 0) AS KENSYU_NO, ")    '<KENSYU_NO>検収№</KENSYU_NO>
                sql.AppendLine(" IsNull(KenH.TOKSK_CD, '') AS TOKSK_CD, ")     '<TOKSK_CD>得意先CD</TOKSK_CD>
                sql.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")       '<TOKSK_RM>得意先略名</TOKSK_RM>
                sql.AppendLine(" IsNull(KenH.GENBA_CD, '') AS GENBA_CD, ")     '<GENBA_CD>現場CD</GENBA_CD>
                sql.AppendLine(" IsNull(GE.GENBA_NM1, '') AS GENBA_NM1, ")     '<GENBA_NM1>現場名１</GENBA_NM1>
                sql.AppendLine(" IsNull(GE.GENBA_NM2, '') AS GENBA_NM2, ")     '<GENBA_NM2>現場名２</GENBA_NM2>
                sql.AppendLine(" IsNull(KenH.HENK_YMD, '') AS HENK_YMD, ")     '<HENK_YMD>変更日</HENK_YMD>
                sql.AppendLine(" IsNull(KenH.TAN_CD, '') AS KENSYU_TAN_CD, ")  '<KENSYU_TAN_CD>検収担当者</KENSYU_TAN_CD>
                sql.AppendLine(" IsNull(KenTN.TAN_RM, '') AS KENSYU_TAN_RM, ") '<KENSYU_TAN_RM>検収担当者略名</KENSYU_TAN_RM>
                sql.AppendLine(" IsNull(KenB.HIN_CD, '') AS HIN_CD, ")         '<HIN_CD>品名CD</HIN_CD>
                sql.AppendLine(" IsNull(KenB.HIN_NM1, '') AS HIN_NM1, ")       '<HIN_NM1>品名１</HIN_NM1>
                sql.AppendLine(" IsNull(KenB.KIKAKU, '') AS KIKAKU, ")         '<KIKAKU>規格</KIKAKU>

                ' KENSYU_DATA_NO here is taken from the sales header, and it is the key GetData
                ' counts slips by.
                sql.AppendLine(" H.KENSYU_DATA_NO, ")                        '<KENSYU_DATA_NO>検収データ№</KENSYU_DATA_NO>
                sql.AppendLine(" H.SEIBIURI_NO, ")                           '<SEIBIURI_NO>整備売上№</SEIBIURI_NO>
                sql.AppendLine(" H.SEIBIURI_DATA_NO, ")                      '<SEIBIURI_DATA_NO>整備売上伝票№</SEIBIURI_DATA_NO>
                '<URI_YMD>整備売上日</URI_YMD>
                sql.AppendLine(" H.URI_YMD AS SEIBIURI_YMD, ")
                sql.AppendLine(" H.TAN_CD AS SEIBIURI_TAN_CD, ")             '<SEIBIURI_TAN_CD>整備売上担当者</SEIBIURI_TAN_CD>
                sql.AppendLine(" IsNull(TN.TAN_RM, '') AS SEIBIURI_TAN_RM, ")'<SEIBIURI_TAN_RM>整備売上担当者略名</SEIBIURI_TAN_RM>

                sql.AppendLine(" B.KENSYU_MEI_SEQ, ")                        '<KENSYU_MEI_SEQ>検収明細№</KENSYU_MEI_SEQ>
                sql.AppendLine(" B.SEIBIURI_MEI_SEQ, ")                      '<SEIBIURI_MEI_SEQ>整備売上明細№</SEIBIURI_MEI_SEQ>

                If i = 0 Then
                    'm整備
                    sql.AppendLine(" 0 AS SEIBIURI_LINE_NO, ")
                    ' The sub-line mapping matches Read_Kensyu. Messon and Zenson rows get
                    ' SEIBIURI_LINE_NO 0, and their unit price fills both price columns.
                    sql.AppendLine(" " & CType(enmSeibiKbn.Messon, Integer) & " AS SeibiKbn, ")
                    sql.AppendLine(" B.MESSON_HIN_NM AS SUB_HIN_NM, ")
                    sql.AppendLine(" B.MESSON_SUR AS SUB_SUR, ")
                    sql.AppendLine(" B.MESSON_TANKA AS SUB_TANKA, ")
                    sql.AppendLine(" B.MESSON_TANKA AS SUB_GENTANKA, ")
                    sql.AppendLine(" B.MESSON_SIRSK_CD AS SUB_SIRSK_CD, ")
                    sql.AppendLine(" B.MESSON_BIKOU AS SUB_BIKOU, ")

                ElseIf i = 1 Then
                    '前整備
                    sql.AppendLine(" 0 AS SEIBIURI_LINE_NO, ")
                    sql.AppendLine(" " & CType(enmSeibiKbn.Zenson, Integer) & " AS SeibiKbn, ")
                    sql.AppendLine(" B.ZENSON_HIN_NM AS SUB_HIN_NM, ")
                    sql.AppendLine(" B.ZENSON_SUR AS SUB_SUR, ")
                    sql.AppendLine(" B.ZENSON_TANKA AS SUB_TANKA, ")
                    sql.AppendLine(" B.ZENSON_TANKA AS SUB_GENTANKA, ")
                    sql.AppendLine(" B.ZENSON_SIRSK_CD AS SUB_SIRSK_CD, ")
                    sql.AppendLine(" B.ZENSON_BIKOU AS SUB_BIKOU, ")

                Else
                    '整備
                    sql.AppendLine(" IsNull(B_Seibi.SEIBIURI_LINE_NO, 0) AS SEIBIURI_LINE_NO, ")
                    ' Seibi rows keep the line table's own SEIBIURI_LINE_NO, defaulting to 0.
                    sql.AppendLine(" " & CType(enmSeibiKbn.Seibi, Integer) & " AS SeibiKbn, ")
                    sql.AppendLine(" IsNull(B_Seibi.HIN_NM, '') AS SUB_HIN_NM, ")
                    sql.AppendLine(" IsNull(B_Seibi.SUR, 0) AS SUB_SUR, ")
                    sql.AppendLine(" IsNull(B_Seibi.TANKA, 0) AS SUB_TANKA, ")
                    sql.AppendLine(" IsNull(B_Seibi.GENTANKA, 0) AS SUB_GENTANKA, ")
                    sql.AppendLine(" IsNull(B_Seibi.SIRSK_CD, '') AS SUB_SIRSK_CD, ")
                    sql.AppendLine(" IsNull(B_Seibi.BIKOU, '') AS SUB_BIKOU, ")
                End If

                sql.AppendLine(" IsNull(SK.SIRSK_RM,'') AS SUB_SIRSK_RM ")   '<SUB_SIRSK_RM>詳細行.仕入先略名</SUB_SIRSK_RM>

                sql.AppendLine("FROM ")

                If i = 0 Then
                    ' Messon and Zenson read the sales body directly, each joining the supplier
                    ' master on its own supplier code column.
                    sql.AppendLine(" D58_SEIBIURI_BD AS B ")

                    sql.AppendLine(" LEFT JOIN D57_SEIBIURI_HD AS H ON ")
                    sql.AppendLine("  H.SEIBIURI_DATA_NO = B.SEIBIURI_DATA_NO AND ")
                    sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                    sql.AppendLine("  SK.SIRSK_CD = B.MESSON_SIRSK_CD AND ")
                    sql.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                ElseIf i = 1 Then
                    sql.AppendLine(" D58_SEIBIURI_BD AS B ")

                    sql.AppendLine(" LEFT JOIN D57_SEIBIURI_HD AS H ON ")
                    sql.AppendLine("  H.SEIBIURI_DATA_NO = B.SEIBIURI_DATA_NO AND ")
                    sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                    sql.AppendLine("  SK.SIRSK_CD = B.ZENSON_SIRSK_CD AND ")
                    sql.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                Else
                    ' The Seibi pass starts from the sales line table and reaches the body by
                    ' SEIBIURI_DATA_NO and SEIBIURI_MEI_SEQ.
                    sql.AppendLine(" D58_SEIBIURI_BD_SEIBI AS B_Seibi  ")

                    sql.AppendLine(" LEFT JOIN D58_SEIBIURI_BD AS B ON ")
                    sql.AppendLine("  B.SEIBIURI_DATA_NO = B_Seibi.SEIBIURI_DATA_NO AND ")
                    sql.AppendLine("  B.SEIBIURI_MEI_SEQ = B_Seibi.SEIBIURI_MEI_SEQ AND ")
                    sql.AppendLine("  B.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN D57_SEIBIURI_HD AS H ON ")
                    sql.AppendLine("  H.SEIBIURI_DATA_NO = B_Seibi.SEIBIURI_DATA_NO AND ")
                    sql.AppendLine("  H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    sql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON  ")
                    sql.AppendLine("  SK.SIRSK_CD = B_Seibi.SIRSK_CD AND ")
                    sql.AppendLine("  SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                End If

                ' KenH and KenB are reached through B, the sales body. In the Seibi pass B itself
                ' comes from a LEFT JOIN, so a line without a body row gets only the IsNull
                ' defaults for inspection values.
                sql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS KenH ON ")
                sql.AppendLine("  KenH.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND ")
                sql.AppendLine("  KenH.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS KenB ON ")
                sql.AppendLine("  KenB.KENSYU_DATA_NO = B.KENSYU_DATA_NO AND ")
                sql.AppendLine("  KenB.KENSYU_MEI_SEQ = B.KENSYU_MEI_SEQ AND ")
                sql.AppendLine("  KenB.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M52_HIN AS HN ON  ")
                sql.AppendLine("  HN.HIN_CD = KenB.HIN_CD AND ")
                sql.AppendLine("  HN.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sql.AppendLine("  TK.TOKSK_CD = KenH.TOKSK_CD AND ")
                sql.AppendLine("  TK.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
                sql.AppendLine("  GE.TOKSK_CD = KenH.TOKSK_CD AND ")
                sql.AppendLine("  GE.GENBA_CD = KenH.GENBA_CD AND ")
                sql.AppendLine("  GE.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' The staff master is joined twice under different aliases: KenTN gives the
                ' inspection staff name and TN gives the sales staff name.
                sql.AppendLine(" LEFT JOIN M29_TANTO AS KenTN ON  ")
                sql.AppendLine("  KenTN.TAN_CD = KenH.TAN_CD AND ")
                sql.AppendLine("  KenTN.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON  ")
                sql.AppendLine("  TN.TAN_CD = H.TAN_CD AND ")
                sql.AppendLine("  TN.KAISYA_CD = '" & gstrKaiCd & "' ")

                sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON  ")
                sql.AppendLine("  JG.JIGYOU_CD = H.JIGYOU_CD AND ")
                sql.AppendLine("  JG.KAISYA_CD = '" & gstrKaiCd & "' ")

                'WHERE
                sql.AppendLine("WHERE ")

                ' Change-date filters test the inspection header, and sales-date filters test the
                ' sales header. Both ranges are inclusive text comparisons.
                If m_Joken.HenkYmdFr.Trim <> "" Then
                    sql.AppendLine(" KenH.HENK_YMD >= '" & SqlStr(m_Joken.HenkYmdFr) & "' AND ")
                End If
                If m_Joken.HenkYmdTo.Trim <> "" Then
                    sql.AppendLine(" KenH.HENK_YMD <= '" & SqlStr(m_Joken.HenkYmdTo) & "' AND ")
                End If

                If m_Joken.SeibUriYmdFr.Trim <> "" Then
                    sql.AppendLine(" H.URI_YMD >= '" & SqlStr(m_Joken.SeibUriYmdFr) & "' AND ")
                End If
                If m_Joken.SeibUriYmdTo.Trim <> "" Then
                    sql.AppendLine(" H.URI_YMD <= '" & SqlStr(m_Joken.SeibUriYmdTo) & "' AND ")
                End If

                If m_Joken.KensyuNo.Trim <> "" Then
                    ' Both number filters go through CDec and are written without quotes, so text
                    ' that is not a number ends the read with -255.
                    sql.AppendLine(" KenH.KENSYU_NO = " & CDec(m_Joken.KensyuNo) & " AND ")
                End If
                If m_Joken.SeibiUriNo.Trim <> "" Then
                    sql.AppendLine(" H.SEIBIURI_NO = " & CDec(m_Joken.SeibiUriNo) & " AND ")
                End If

                If m_Joken.TokskCd.Trim <> "" Then
                    sql.AppendLine(" KenH.TOKSK_CD = '" & SqlStr(m_Joken.TokskCd) & "' AND ")
                End If
                If m_Joken.GenbaNm.Trim <> "" Then
                    sql.AppendLine(" (GE.GENBA_NM1 LIKE N'%" & SqlStr(m_Joken.GenbaNm) & "%' OR ")
                    sql.AppendLine("  GE.GENBA_NM2 LIKE N'%" & SqlStr(m_Joken.GenbaNm) & "%') AND ")
                End If
                If m_Joken.KensyuTanCd.Trim <> "" Then
                    sql.AppendLine(" KenH.TAN_CD = '" & SqlStr(m_Joken.KensyuTanCd) & "' AND ")
                End If
                ' The sales staff filter exists only in this reader.
                If m_Joken.SeibiUriTanCd.Trim <> "" Then
                    sql.AppendLine(" H.TAN_CD = '" & SqlStr(m_Joken.SeibiUriTanCd) & "' AND ")
                End If

                If m_Joken.JigyouCd.Trim <> "" Then
                    sql.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.JigyouCd) & "' AND ")
                End If

                ' Unlike Read_Kensyu, there is no sales-number test here. The Messon and Zenson
                ' quantity test comes just before the closing company condition.
                If i = 0 Then
                    sql.AppendLine(" B.MESSON_SUR <> 0 AND ")
                    sql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")

                ElseIf i = 1 Then
                    sql.AppendLine(" B.ZENSON_SUR <> 0 AND ")
                    sql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")

                Else
                    sql.AppendLine(" B_Seibi.KAISYA_CD = '" & gstrKaiCd & "' ")

                End If
                SelSql.Add(sql.ToString)

            Next

            Sql_Union.Length = 0
            For Seq As Integer = 0 To SelSql.Count - 1 Step 1
                If Seq <> 0 Then
                    Sql_Union.AppendLine("UNION ALL")
                End If
                ' The same parenthesised UNION ALL assembly as in Read_Kensyu.
                Sql_Union.AppendLine("(" & SelSql(Seq).ToString & ")")
            Next

            Sql_Union.AppendLine("ORDER BY ")
            Sql_Union.AppendLine(" TOKSK_CD ASC, GENBA_CD ASC, ")
            Sql_Union.AppendLine(" KENSYU_DATA_NO ASC, KENSYU_MEI_SEQ ASC, ")
            ' Adds the sales slip, detail and line keys after the inspection keys, so each slip's
            ' rows still sit together for GetData's count.
            Sql_Union.AppendLine(" SEIBIURI_DATA_NO ASC, SEIBIURI_MEI_SEQ ASC, SEIBIURI_LINE_NO ASC, SeibiKbn ASC  ")

            ' A negative return from ExecuteAdapter gives a fixed message for the sales data read.
            If gcnnMain.ExecuteAdapter(Sql_Union.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "整備売上データの取得に失敗しました"
                Return ret
            End If

            ret = 0

        Catch ex As Exception
            ' Frame 0 names this method in the message that GetData passes back.
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try

        Return ret
    End Function

End Module
