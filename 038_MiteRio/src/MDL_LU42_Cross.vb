''' <summary>
''' Builds a cross-tabulation of order or sales details, grouped by two aggregation codes, into four
''' tables in one DataSet: the detail grid, totals per first code, totals per second code, and a
''' company total. GetData_Cross runs the steps in order. GetMeisaiData composes and runs the cross
''' SQL and hands its text to GetKeiData, which rewrites its SELECT, GROUP BY and ORDER BY clauses
''' into the three total queries. DeleteAllZeroRow then prunes zero rows, and SetOtherValue formats
''' codes, adds rate and average columns and accumulates running totals. All steps share m_joken,
''' gstrKaiCd and the progress form m_frmSyori; each returns 0 on success, or -255 with a message in
''' PO_ErrMsg.
''' </summary>
Module MDL_LU42_Cross

#Region "クロス集計プログラムで使用"
    ''' <summary>
    ''' Table names used both when filling the DataSet and when SetOtherValue picks its behaviour
    ''' from PO_dt.TableName, so the two uses must stay identical.
    ''' </summary>
    Public Const C_KEI_TBL_MEISAI As String = "Meisai"
    Public Const C_KEI_TBL_SYUKEI1 As String = "syu1_Kei"
    Public Const C_KEI_TBL_SYUKEI2 As String = "syu2_Kei"
    Public Const C_KEI_TBL_KAISYA As String = "kaisyaKei"

    '----------------------------------------------------------------------
    '機能:集計した明細データと合計を取得する
    '引数:[OUT]PO_ds()  : DataSet
    '     [OUT]PO_ErrMsg:エラーのときエラーメッセージが入る
    '戻値:0:成功 -255:エラー
    '備考:
    '----------------------------------------------------------------------
    Public Function GetData_Cross(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim mSql As String
        ' Starts as the error value so every Exit Function below reports failure; only the last
        ' step of the Try sets 0.
        GetData_Cross = -255
        Try
            PO_ErrMsg = ""
            ' Filled by GetMeisaiData through ByRef with the full cross SQL, which GetKeiData then
            ' uses as its template.
            mSql = ""

            'クロス集計データの取得
            If GetMeisaiData(PO_ds, mSql, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            '出力集計項目の合計値を追加のデータの取得
            If GetKeiData(mSql, PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            ' Later steps look the tables up by these names, so each query must have stored its
            ' result under the matching constant.
            Dim mMeisaiTbl As DataTable = PO_ds.Tables(C_KEI_TBL_MEISAI)
            Dim mKeiTbl1 As DataTable = PO_ds.Tables(C_KEI_TBL_SYUKEI1)
            Dim mKeiTbl2 As DataTable = PO_ds.Tables(C_KEI_TBL_SYUKEI2)

            '明細、合計がすべて0であれば削除
            If DeleteAllZeroRow(mMeisaiTbl, mKeiTbl1, mKeiTbl2, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            ' The combined row count of the four tables is passed here, which matches the one
            ' CountUp(1) call SetOtherValue makes per row when these are the DataSet's tables.
            m_frmSyori.SetBarValue(PO_ds.Tables(C_KEI_TBL_MEISAI).Rows.Count + PO_ds.Tables(C_KEI_TBL_SYUKEI1).Rows.Count + PO_ds.Tables(C_KEI_TBL_SYUKEI2).Rows.Count + PO_ds.Tables(C_KEI_TBL_KAISYA).Rows.Count, 0, 0)

            '集計項目の各種印字形式の取得、粗利率と平均単価の追加、累計計算
            For mIdx As Integer = 0 To PO_ds.Tables.Count - 1
                ' Empty tables are skipped, so they never receive the rate or average columns.
                If PO_ds.Tables(mIdx).Rows.Count > 0 Then
                    If SetOtherValue(PO_ds.Tables(mIdx), PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                End If
            Next

            GetData_Cross = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the module
            ' and the function where the exception was caught.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' クロス集計の明細データの取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMeisaiData(ByRef PO_ds As DataSet, ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim mSql As New System.Text.StringBuilder
        GetMeisaiData = -255
        Try
            PO_ErrMsg = ""
            PO_Sql = ""
            ' Single quotes are doubled because the company code is embedded as a SQL string
            ' literal in every join and condition below.
            Dim mKaiCd As String = Replace(gstrKaiCd, "'", "''")

            '【SELECT】
            'SQLヘッダー部
            mSql.AppendLine("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ")

            '出力項目
            For mIdx As Integer = 0 To m_joken.OutputItem.Count - 1
                ' The OUTPUT_n alias keeps the item's position even when items are skipped. For
                ' items [A, 粗利率, B] the outer select gets OUTPUT_0 AS 'A' and OUTPUT_2 AS 'B',
                ' because the ITEM subquery below emits an OUTPUT column for every item.
                If m_joken.OutputItem.Item(mIdx).IndexOf("粗利率") < 0 And _
                    m_joken.OutputItem.Item(mIdx).IndexOf("平均") < 0 Then
                    '粗利率と平均単価は明細から取得せず、後からTARGET_KIN/GENKA/SURから計算して追加するため除く
                    mSql.AppendLine(", IsNull(SUM(ITEM.OUTPUT_" & mIdx & "), 0) AS '" & Replace(m_joken.OutputItem(mIdx), "'", "''") & "' ")
                End If
            Next

            '集計外の内部項目
            If m_joken.ArariRituNm <> "" Or m_joken.AvgTnkNm <> "" Then
                mSql.AppendLine(", IsNull(SUM(TARGET_KIN), 0) AS TARGET_KIN ")
                If m_joken.ArariRituNm <> "" Then mSql.AppendLine(", IsNull(SUM(GENKA), 0) AS GENKA ")
                If m_joken.AvgTnkNm <> "" Then mSql.AppendLine(", IsNull(SUM(SUR), 0) AS SUR ")
            End If

            '【FROM】
            'SQLヘッダー部
            mSql.AppendLine("FROM ")

            ' TATEYOKO pairs every distinct first code with every distinct second code, so each
            ' grid cell exists even without matching details. The LEFT JOIN to ITEM plus IsNull
            ' then gives such cells 0.
            mSql.AppendLine("(SELECT ")
            mSql.AppendLine(" TATE.SYUKEI_CD1, TATE.SYUKEI_NM1, ")
            mSql.AppendLine(" YOKO.SYUKEI_CD2, YOKO.SYUKEI_NM2 ")
            mSql.AppendLine("FROM ")
            '集計項目１をGROUP BYしたデータと集計項目２をGROUP BYしたデータ
            mSql.Append(MakeSql_SyukeiTbl(0))
            mSql.Append(MakeSql_SyukeiTbl(1))
            mSql.AppendLine(") AS TATEYOKO ")


            ' ITEM yields one row per detail line with both code columns and an OUTPUT_n column
            ' per output item. The outer SUMs aggregate these per code pair.
            mSql.AppendLine("LEFT JOIN (SELECT ")
            '集計項目１、集計項目２(表側表頭集計項目)
            Select Case m_joken.TaisyoDen
                Case ReportSqlBuilder.enmDenpyo.Jyu
                    mSql.AppendLine("  " & ReportSqlBuilder.MakeSql_SyukeiCol_Jyu(0, False) & " ")
                    mSql.AppendLine(", " & ReportSqlBuilder.MakeSql_SyukeiCol_Jyu(1, False) & " ")

                    '出力項目
                    For mIdx As Integer = 0 To m_joken.OutputItem.Count - 1
                        mSql.AppendLine("," & ReportSqlBuilder.MakeSql_OutputCol_Jyu(m_joken.OutputItem.Item(mIdx), (mIdx)))
                    Next

                    mSql.AppendLine("FROM ")
                    mSql.AppendLine("D06_JYU_HD AS H ")
                    mSql.AppendLine("INNER JOIN D07_JYU_BD AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & mKaiCd & "' ")
                    mSql.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & mKaiCd & "' ")
                Case ReportSqlBuilder.enmDenpyo.Uri
                    mSql.AppendLine("  " & ReportSqlBuilder.MakeSql_SyukeiCol_Uri(0, False) & " ")
                    mSql.AppendLine(", " & ReportSqlBuilder.MakeSql_SyukeiCol_Uri(1, False) & " ")

                    '出力項目
                    For mIdx As Integer = 0 To m_joken.OutputItem.Count - 1
                        mSql.AppendLine("," & ReportSqlBuilder.MakeSql_OutputCol_Uri(m_joken.OutputItem.Item(mIdx), (mIdx)))
                    Next

                    mSql.AppendLine("FROM ")
                    mSql.AppendLine("D11_URI_HD AS H ")
                    mSql.AppendLine("INNER JOIN D12_URI_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & mKaiCd & "' ")
                    mSql.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & mKaiCd & "' ")
            End Select
            mSql.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & mKaiCd & "' ")
            mSql.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & mKaiCd & "' ")
            mSql.AppendLine("INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & mKaiCd & "' ")

            ' Each call gets the text built so far and returns it extended, so the joins for code
            ' 1 and code 2 accumulate into a single string.
            Dim mJoinSql As String = ""
            For mIdx As Integer = 0 To 1
                Select Case m_joken.TaisyoDen
                    Case ReportSqlBuilder.enmDenpyo.Jyu
                        mJoinSql = ReportSqlBuilder.MakeSql_JoinTbl_Jyu(mIdx, mJoinSql)
                    Case ReportSqlBuilder.enmDenpyo.Uri
                        mJoinSql = ReportSqlBuilder.MakeSql_JoinTbl_Uri(mIdx, mJoinSql)
                End Select
            Next
            mSql.Append(mJoinSql)
            ' The extra join is added only for order documents with ZanAri set.
            If m_joken.TaisyoDen = ReportSqlBuilder.enmDenpyo.Jyu And m_joken.ZanAri = True Then mSql.Append(ReportSqlBuilder.MakeSql_JoinTbl_UriSumi())

            ' The conditions appended after this each end with AND, and the company-code condition
            ' always comes last, so the chain closes without a trailing AND.
            mSql.Append("WHERE " & ReportSqlBuilder.MakeJokenSQL(m_joken))
            ' The product-kind filter is added only when exactly one box is checked; with both or
            ' neither, no kind condition is added. The two branches select complementary ranges
            ' around Rent_Ikkatu and SystemUse.
            If m_joken.Rental = False OrElse m_joken.SaleOther = False Then
                '商品種類条件が両方ともにチェックされていない場合は区分条件を追加する。
                If m_joken.Rental = True Then
                    mSql.AppendLine(" (HNS.HIN_SYU_BNR >= " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " OR ")
                    mSql.AppendLine("  HNS.HIN_SYU_BNR = " & CInt(FKDef.genmHinSyuBnr.SystemUse) & ") AND ")
                ElseIf m_joken.SaleOther = True Then
                    mSql.AppendLine(" HNS.HIN_SYU_BNR < " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")
                    mSql.AppendLine(" HNS.HIN_SYU_BNR <> " & CInt(FKDef.genmHinSyuBnr.SystemUse) & " AND ")
                End If
            End If
            Select Case m_joken.TaisyoDen
                Case ReportSqlBuilder.enmDenpyo.Uri
                    ' Sales details are counted only when the header's KEIJO_FL equals Zumi.
                    mSql.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Zumi) & " AND ")
            End Select
            mSql.AppendLine(" H.KAISYA_CD = '" & mKaiCd & "' ")
            ' Details attach to the grid on both codes, so a detail whose code pair is absent from
            ' TATEYOKO is dropped.
            mSql.AppendLine(") AS ITEM ON ITEM.SYUKEI_CD1 = TATEYOKO.SYUKEI_CD1 AND ITEM.SYUKEI_CD2 = TATEYOKO.SYUKEI_CD2 ")

            '【GROUP BY】
            'SQLヘッダー部
            mSql.AppendLine("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ")

            '【ORDER BY】
            mSql.AppendLine("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1))

            '実行
            If ExecuteJoken(mSql.ToString, PO_ds, C_KEI_TBL_MEISAI) < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Function
            Else
                ' DoEvents lets the progress form handle a cancel click before the flag is read.
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            ' The SQL is returned only after a successful run; on any failure PO_Sql stays empty.
            PO_Sql = mSql.ToString()


            GetMeisaiData = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 集計項目１合計、集計項目２合計、会社計の取得。GROUP BYする項目を変えるだけ。
    ''' </summary>
    ''' <param name="PI_Sql">クロス集計のSQL文</param>
    ''' <param name="PO_ds">DataSet</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKeiData(ByVal PI_Sql As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim mSql As String
        GetKeiData = -255
        Try
            PO_ErrMsg = ""
            '--- 集計１
            mSql = PI_Sql

            ' Dropping code 2 from SELECT and GROUP BY yields one row per first code. For example,
            ' the pairs (A,X)=5 and (A,Y)=3 collapse into A=8.
            mSql = mSql.Replace("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", _
                                "SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1")
            mSql = mSql.Replace("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", _
                                "GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1")
            ' The ORDER BY text must equal the one GetMeisaiData built; otherwise the ordering on
            ' code 2 would remain and fail, since that column is no longer grouped.
            mSql = mSql.Replace("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1), _
                                "ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0))

            If ExecuteJoken(mSql, PO_ds, C_KEI_TBL_SYUKEI1) < 0 Then
                PO_ErrMsg = "集計項目１合計の読み込みに失敗しました"
                Exit Function
            Else
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '--- 集計２
            mSql = PI_Sql

            ' Same rewrite for the second code, keeping the second sort direction.
            mSql = mSql.Replace("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", _
                                "SELECT TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2")
            mSql = mSql.Replace("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", _
                                "GROUP BY TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2")
            mSql = mSql.Replace("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1), _
                                "ORDER BY TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1))

            If ExecuteJoken(mSql, PO_ds, C_KEI_TBL_SYUKEI2) < 0 Then
                PO_ErrMsg = "集計項目２合計の読み込みに失敗しました"
                Exit Function
            Else
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            '--- 会社計
            mSql = PI_Sql

            ' The pattern includes the line break from AppendLine and the ", " that opens the
            ' first output line. This turns "SELECT TATEYOKO.… \r\n, IsNull(SUM(ITEM.OUTPUT_0), 0)
            ' AS 'A'" into "SELECT IsNull(SUM(ITEM.OUTPUT_0), 0) AS 'A'".
            mSql = mSql.Replace("SELECT TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 " & vbCrLf & ", ", _
                                "SELECT ")
            ' Without a GROUP BY, the whole result aggregates into a single company row.
            mSql = mSql.Replace("GROUP BY TATEYOKO.SYUKEI_CD1, TATEYOKO.SYUKEI_NM1, TATEYOKO.SYUKEI_CD2, TATEYOKO.SYUKEI_NM2 ", "")
            ' The ORDER BY is removed because no grouping column remains to sort on.
            mSql = mSql.Replace("ORDER BY TATEYOKO.SYUKEI_CD1 " & m_joken.SortType(0) & ", TATEYOKO.SYUKEI_CD2 " & m_joken.SortType(1), "")

            If ExecuteJoken(mSql, PO_ds, C_KEI_TBL_KAISYA) < 0 Then
                PO_ErrMsg = "会社合計の読み込みに失敗しました"
                Exit Function
            Else
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End If

            GetKeiData = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' すべてが0の行を削除する。
    ''' </summary>
    ''' <param name="PO_MeisaiTbl"></param>
    ''' <param name="PO_KeiTbl1"></param>
    ''' <param name="PO_KeiTbl2"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>粗利率と平均単価の追加、累計計算のあとに実行しないこと。</remarks>
    Private Function DeleteAllZeroRow(ByRef PO_MeisaiTbl As DataTable, _
                                      ByRef PO_KeiTbl1 As DataTable, _
                                      ByRef PO_KeiTbl2 As DataTable, _
                                      ByRef PO_ErrMsg As String) As Integer
        Dim mRowDelete As Boolean
        Dim mTbl As DataTable
        DeleteAllZeroRow = -255
        Try
            PO_ErrMsg = ""

            ' Sets a primary key on the code pair; assigning it throws if two detail rows share a
            ' pair, and the Catch below turns that into an error result.
            PO_MeisaiTbl.PrimaryKey = New DataColumn() {PO_MeisaiTbl.Columns("SYUKEI_CD1"), _
                                                        PO_MeisaiTbl.Columns("SYUKEI_CD2")}

            ' Columns 0 and 1 of a total table hold code and name, so only columns from index 2
            ' decide emptiness. Rows go backwards so RemoveAt does not shift rows not yet visited.
            mTbl = PO_KeiTbl1
            For mRowIdx As Integer = mTbl.Rows.Count - 1 To 0 Step -1
                mRowDelete = True

                For mColIdx As Integer = 2 To mTbl.Columns.Count - 1 '3列目以降
                    ' CDec works because every summed column is wrapped in IsNull in the SQL, so
                    ' no value cell is DBNull.
                    If CDec(mTbl.Rows(mRowIdx)(mColIdx)) <> 0 Then
                        mRowDelete = False
                        Exit For
                    End If
                Next
                If mRowDelete Then
                    mTbl.Rows.RemoveAt(mRowIdx)
                End If
            Next

            ' Second-code totals follow the same rule, and an empty one also removes its whole
            ' column from the detail grid.
            mTbl = PO_KeiTbl2
            For mRowIdx As Integer = mTbl.Rows.Count - 1 To 0 Step -1
                mRowDelete = True

                For mColIdx As Integer = 2 To mTbl.Columns.Count - 1 '3列目以降
                    If CDec(mTbl.Rows(mRowIdx)(mColIdx)) <> 0 Then
                        mRowDelete = False
                        Exit For
                    End If
                Next
                If mRowDelete Then
                    '2で削除する前に1の単項目が0であれば明細も削除
                    For mMeisaiRowIdx As Integer = PO_MeisaiTbl.Rows.Count - 1 To 0 Step -1
                        ' Codes are compared as strings, matching every detail row with that
                        ' second code, whatever its first code.
                        If CStr(PO_MeisaiTbl.Rows(mMeisaiRowIdx)("SYUKEI_CD2")) = CStr(mTbl.Rows(mRowIdx)("SYUKEI_CD2")) Then
                            PO_MeisaiTbl.Rows.RemoveAt(mMeisaiRowIdx)
                        End If
                    Next

                    mTbl.Rows.RemoveAt(mRowIdx)
                End If
            Next

            DeleteAllZeroRow = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 集計項目1または2をGROUP BYしたデータをSELECTするためのSQL文の取得
    ''' </summary>
    ''' <param name="PI_SyukeiIdx"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSql_SyukeiTbl(ByVal PI_SyukeiIdx As Integer) As String
        Dim mSql As New System.Text.StringBuilder
        Dim mKaiCd As String = Replace(gstrKaiCd, "'", "''")
        ' Only the second fragment starts with LEFT JOIN, so the two fragments concatenate after
        ' the FROM in GetMeisaiData.
        If PI_SyukeiIdx = 1 Then
            mSql.AppendLine("LEFT JOIN ")
        End If
        ' DISTINCT with a constant JOIN_FL of 0 gives one row per code, and equal flags pair every
        ' TATE row with every YOKO row: 3 first codes and 4 second codes yield 12 grid rows.
        mSql.AppendLine("(SELECT DISTINCT ")
        mSql.AppendLine(" 0 AS JOIN_FL, ")
        Select Case m_joken.TaisyoDen
            Case ReportSqlBuilder.enmDenpyo.Jyu
                mSql.AppendLine(ReportSqlBuilder.MakeSql_SyukeiCol_Jyu(PI_SyukeiIdx, True) & " ")
                mSql.AppendLine("FROM ")
                mSql.AppendLine("D06_JYU_HD AS H ")
                mSql.AppendLine("INNER JOIN D07_JYU_BD AS B ON  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & mKaiCd & "' ")
                mSql.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & mKaiCd & "' ")
            Case ReportSqlBuilder.enmDenpyo.Uri
                mSql.AppendLine(ReportSqlBuilder.MakeSql_SyukeiCol_Uri(PI_SyukeiIdx, True) & " ")
                mSql.AppendLine("FROM ")
                mSql.AppendLine("D11_URI_HD AS H ")
                mSql.AppendLine("INNER JOIN D12_URI_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & mKaiCd & "' ")
                mSql.AppendLine("LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & mKaiCd & "' ")
        End Select
        mSql.AppendLine("LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & mKaiCd & "' ")
        mSql.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & mKaiCd & "' ")
        mSql.AppendLine("INNER JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & mKaiCd & "' ")

        ' Uses the same joins and WHERE as the ITEM subquery except the product-kind filter, so
        ' codes can appear here whose cells all sum to zero.
        Dim mJoinSql As String = ""
        For mIdx As Integer = 0 To 1
            Select Case m_joken.TaisyoDen
                Case ReportSqlBuilder.enmDenpyo.Jyu
                    mJoinSql = ReportSqlBuilder.MakeSql_JoinTbl_Jyu(mIdx, mJoinSql)
                Case ReportSqlBuilder.enmDenpyo.Uri
                    mJoinSql = ReportSqlBuilder.MakeSql_JoinTbl_Uri(mIdx, mJoinSql)
            End Select
        Next
        mSql.Append(mJoinSql)
        If m_joken.TaisyoDen = ReportSqlBuilder.enmDenpyo.Jyu And m_joken.ZanAri = True Then mSql.Append(ReportSqlBuilder.MakeSql_JoinTbl_UriSumi())

        mSql.Append("WHERE " & ReportSqlBuilder.MakeJokenSQL(m_joken))
        Select Case m_joken.TaisyoDen
            Case ReportSqlBuilder.enmDenpyo.Uri
                mSql.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Zumi) & " AND ")
        End Select
        mSql.AppendLine(" H.KAISYA_CD = '" & mKaiCd & "' ")

        ' The alias must match the names GetMeisaiData selects from: TATE for the first code and
        ' YOKO for the second.
        If PI_SyukeiIdx = 0 Then
            mSql.AppendLine(") AS TATE ")
        Else
            mSql.AppendLine(") AS YOKO ON YOKO.JOIN_FL = TATE.JOIN_FL ")
        End If

        Return mSql.ToString
    End Function

    ''' <summary>
    ''' 以下の値を設定する
    ''' ・集計項目の場合の印字形式による値変換
    ''' ・粗利率と平均単価の追加
    ''' ・累計計算
    ''' </summary>
    ''' <param name="PO_dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        Dim mDrow As DataRow
        SetOtherValue = -255
        Try

            '----- 1.集計項目の場合の印字形式による値変換、粗利率と平均単価の追加

            '印字形式判断項目のインデックス番号設定(コード項目1から行う場合などもあるため)
            Dim mStartIdx As Integer = 0
            Dim mIdx As Integer = 0
            Select Case PO_dt.TableName
                Case C_KEI_TBL_MEISAI
                    mStartIdx = 0
                    mIdx = 1
                Case C_KEI_TBL_SYUKEI1
                    mStartIdx = 0
                    mIdx = 0
                Case C_KEI_TBL_SYUKEI2
                    mStartIdx = 1
                    mIdx = 1
                Case Else '会社計の場合
                    mStartIdx = 0
                    mIdx = -1
            End Select

            ' The derived columns are appended after the query columns and typed Decimal; this
            ' runs once per table because GetData_Cross calls this once per table.
            If m_joken.ArariRituNm <> "" Then
                PO_dt.Columns.Add(m_joken.ArariRituNm, System.Type.GetType("System.Decimal"))
            End If
            If m_joken.AvgTnkNm <> "" Then
                PO_dt.Columns.Add(m_joken.AvgTnkNm, System.Type.GetType("System.Decimal"))
            End If

            Dim mRowIdx As Integer = 0
            While mRowIdx < PO_dt.Rows.Count
                mDrow = PO_dt.Rows(mRowIdx)
                '1.値変換
                For mCdIdx As Integer = mStartIdx To mIdx
                    ' Addition binds tighter than &, so index 0 gives "SYUKEI_CD1" and index 1
                    ' gives "SYUKEI_CD2".
                    Dim mCodeColNm As String = "SYUKEI_CD" & mCdIdx + 1
                    Select Case m_joken.SyukeiCdFmt(mCdIdx)
                        Case ReportSqlBuilder.enmCdFormat.Ym
                            ' Blank codes are left unchanged; a year-month such as 202403 becomes
                            ' "2024/03" through the custom numeric format.
                            If mDrow(mCodeColNm).ToString.Trim <> "" Then
                                mDrow(mCodeColNm) = Format(CInt(mDrow(mCodeColNm)), "####/##")
                            End If
                        Case ReportSqlBuilder.enmCdFormat.Ymd
                            If mDrow(mCodeColNm).ToString.Trim <> "" Then
                                mDrow(mCodeColNm) = Com06_DayFmt(Com06_99toDD(mDrow(mCodeColNm).ToString))
                            End If
                    End Select
                Next
                '2.粗利率と平均単価の追加
                If m_joken.ArariRituNm <> "" Then
                    ' TARGET_KIN and GENKA exist here only because GetMeisaiData selected them
                    ' under the same non-empty name checks.
                    mDrow(m_joken.ArariRituNm) = ReportSqlBuilder.CalcArariRitu(CDec(mDrow("TARGET_KIN")), CDec(mDrow("GENKA")))
                End If
                If m_joken.AvgTnkNm <> "" Then
                    mDrow(m_joken.AvgTnkNm) = ReportSqlBuilder.CalcAvgTnk(CDec(mDrow("SUR")), CDec(mDrow("TARGET_KIN")))
                End If

                mRowIdx += 1

                ' One step per row, matching the bar maximum set in GetData_Cross.
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()

                ' On cancel the function returns -255 with the rate and average columns already
                ' added to this table.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            End While

            '----- 2.累計計算の合計

            Dim mAccmlatList As New List(Of String)
            ' mIdx is reused as a loop variable; its formatting role ended with the loop above.
            For mIdx = 0 To m_joken.OutputItem.Count - 1
                ' Output items whose name contains 累計 are the columns that receive running totals.
                If m_joken.OutputItem(mIdx).IndexOf("累計") >= 0 Then
                    mAccmlatList.Add(m_joken.OutputItem(mIdx))
                End If
            Next

            ' For second-code totals, each row adds the previous, already-accumulated row, in
            ' ORDER BY order: 5, 3, 2 becomes 5, 8, 10. The first-code totals and company tables
            ' are not accumulated.
            If PO_dt.TableName = C_KEI_TBL_SYUKEI2 Then
                For itr_Row As Integer = 1 To PO_dt.Rows.Count - 1
                    For mIdx = 0 To mAccmlatList.Count - 1
                        PO_dt.Rows(itr_Row)(mAccmlatList(mIdx)) = CDec(PO_dt.Rows(itr_Row - 1)(mAccmlatList(mIdx))) + CDec(PO_dt.Rows(itr_Row)(mAccmlatList(mIdx)))
                    Next
                Next
            ElseIf PO_dt.TableName = C_KEI_TBL_MEISAI Then
                For itr_Row As Integer = 1 To PO_dt.Rows.Count - 1
                    For mIdx = 0 To mAccmlatList.Count - 1
                        ' In the detail grid the running total restarts whenever the first code
                        ' changes. Rows are sorted by code 1, then code 2, so each first-code
                        ' block accumulates across its second codes; formatted codes still compare
                        ' equal within a block.
                        If CStr(PO_dt.Rows(itr_Row - 1)("SYUKEI_CD1")) = CStr(PO_dt.Rows(itr_Row)("SYUKEI_CD1")) Then
                            PO_dt.Rows(itr_Row)(mAccmlatList(mIdx)) = CDec(PO_dt.Rows(itr_Row - 1)(mAccmlatList(mIdx))) + CDec(PO_dt.Rows(itr_Row)(mAccmlatList(mIdx)))
                        End If
                    Next
                Next
            End If

            SetOtherValue = 0
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

#End Region

End Module
