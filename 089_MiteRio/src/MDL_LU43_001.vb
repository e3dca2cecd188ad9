' Builds the display dataset for a two-period sales comparison report from sales header and detail
' records. GetData drives the work: it runs one query per period through GetData_Kikan, merges the
' period rows into one table, and passes them to Make_HyojiTbl. GetData_Kikan gets its grouping
' keys, joins and range filters from one of the MakeSql_ procedures, chosen by m_Joken.Tyohyo.
' Make_HyojiTbl sorts the rows, folds them into one display row per key pair with separate columns
' for each period, and inserts subtotal and grand-total rows through Add_HyojiKeiRow. The module
' field m_dtNow is the table currently receiving rows, and it is shared by Make_HyojiTbl,
' Make_HyojiNewRow and Add_HyojiKeiRow, while m_Joken must be filled before GetData is called.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Module MDL_LU43_001

    '    強化期間実績表のデータ作成モジュール

    Private m_dtNow As DataTable


    '********************************************************************************
    '*  処理概要：データセット作成処理
    '*  引数：ARG1 - PO_ds(OUT)    : データセット
    '*        ARG2 - PO_ErrMsg(OUT): エラーメッセージ
    '*  戻値：  0   : 正常
    '*      ：  0以外 : 異常
    '********************************************************************************
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success and -255 on any failure, with the reason in PO_ErrMsg. Every
        ' failure path jumps to GetData_Err, which sits inside the Try, so the Finally block still
        ' disposes the temporary dataset. PO_ds must already be an existing DataSet, because
        ' Make_HyojiTbl adds its result tables to it.
        Dim sqlADP As Integer
        Dim w_TmpDs As System.Data.DataSet

        ' The result starts as failure. Only the assignment just before the label sets it to 0, so
        ' any GoTo or exception leaves the value at -255.
        GetData = -255

        w_TmpDs = New DataSet

        Try

            PO_ErrMsg = ""

            '********************************************************************************
            '** 品種表示を行うかチェック
            '********************************************************************************
            If m_Joken.Tyohyo = enmTyohyo.Hin OrElse _
               m_Joken.Tyohyo = enmTyohyo.HinBnr OrElse _
               m_Joken.Tyohyo = enmTyohyo.HinBnrHin OrElse _
               m_Joken.Tyohyo = enmTyohyo.TanHin OrElse _
               m_Joken.Tyohyo = enmTyohyo.TanHinBnr OrElse _
               m_Joken.Tyohyo = enmTyohyo.TokHin Then
                ' The flag is written into the shared m_Joken, so any value the caller set is
                ' replaced on every run. For these six report types, the HAVING clause in
                ' GetData_Kikan drops a group only when quantity is also zero. For the other three
                ' types, a group is dropped whenever both amounts are zero.
                m_Joken.Hyoji_HinType = True
            Else
                m_Joken.Hyoji_HinType = False
            End If


            '********************************************************************************
            '** 強化期間①のデータを取得
            '********************************************************************************
            sqlADP = GetData_Kikan(1, w_TmpDs, PO_ErrMsg)
            ' A negative result means GetData_Kikan has already put its own message into
            ' PO_ErrMsg, so the message is left as it is.
            If sqlADP < 0 Then GoTo GetData_Err

            '********************************************************************************
            '** 処理カウントアップ
            '********************************************************************************
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a pending click, so CancelClicked can turn
            ' True between the queries. A cancel sets only the message and leaves the return value
            ' at -255.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo GetData_Err
            End If

            '********************************************************************************
            '** 強化期間②のデータを取得
            '********************************************************************************
            If m_Joken.UseKikan2 Then
                ' The second query fills the same temporary dataset, tagging its rows with
                ' KIKAN_NO = 2. The merge below appends those rows to Tables(0), which is the only
                ' table Make_HyojiTbl reads, so both periods reach it together.
                sqlADP = GetData_Kikan(2, w_TmpDs, PO_ErrMsg)
                If sqlADP < 0 Then GoTo GetData_Err

                '********************************************************************************
                '** 処理カウントアップ
                '********************************************************************************
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo GetData_Err
                End If

                '********************************************************************************
                '** ②のデータを①にマージ
                '********************************************************************************
                w_TmpDs.Tables(0).Merge(w_TmpDs.Tables(1))
            End If

            '********************************************************************************
            '** 表示用データテーブルの作成
            '********************************************************************************
            sqlADP = Make_HyojiTbl(w_TmpDs, PO_ds, PO_ErrMsg)
            ' Make_HyojiTbl builds new tables into PO_ds from the rows of w_TmpDs. Disposing
            ' w_TmpDs in Finally therefore does not empty the result.
            If sqlADP < 0 Then GoTo GetData_Err

            GetData = 0

GetData_Err:

        Catch ex As System.Exception
            ' The message joins the exception text with the declaring type and name of the method
            ' at frame 0 of a fresh stack trace, which is the method running this handler.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            'スタック上のデータセットを解放
            If w_TmpDs IsNot Nothing Then
                Try
                    ' The inner Try discards any failure during Dispose, so cleanup cannot replace
                    ' the return value or the message already set.
                    w_TmpDs.Dispose()
                    w_TmpDs = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

    End Function

    '********************************************************************************
    '*  処理概要：データセット作成処理（ 特定インデックスの集計データを取得する）
    '*  引数：ARG1 - PI_KikanNo(IN)  : 集計期間のインデックスを指定（①or②）
    '*        ARG2 - PO_ds(OUT)      : データセット
    '*        ARG3 - PO_ErrMsg(OUT)  : エラーメッセージ
    '*  戻値：  0   : 正常
    '*      ：  0以外 : 異常
    '********************************************************************************
    Private Function GetData_Kikan(ByVal PI_KikanNo As Integer, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Builds and runs a single query for one period. The inner derived table A sums quantity,
        ' amount and cost amount over the detail lines, grouped by slip type DENKU_CD and by the
        ' unit keys. The outer select then looks up display names by joining masters on A's key
        ' columns. The six builders, filled by one MakeSql_ procedure, supply the parts that
        ' change with the report type.
        Dim sqlADP As Integer
        Dim sb_Sql As New System.Text.StringBuilder
        Dim sb_Col As New System.Text.StringBuilder
        Dim sb_JoinDt As New System.Text.StringBuilder
        Dim sb_Group As New System.Text.StringBuilder
        Dim sb_JoinNm As New System.Text.StringBuilder
        Dim sb_ColNm As New System.Text.StringBuilder
        Dim sb_Joken As New System.Text.StringBuilder

        ' Stays at -255 unless the query runs without error, and GetData treats any negative value
        ' as failure.
        GetData_Kikan = -255

        Try

            PO_ErrMsg = ""

            ''SQL文組み立て
            sb_Sql.Length = 0

            sb_Col.Length = 0
            sb_JoinDt.Length = 0
            sb_Group.Length = 0
            sb_JoinNm.Length = 0
            sb_Joken.Length = 0

            ''条件によって集計単位を変更
            Select Case m_Joken.Tyohyo
                ' Each of the nine enmTyohyo values has a Case. The chosen procedure appends, in
                ' order: the key columns ending in a comma, the joins needed by the inner query,
                ' the GROUP BY list, the name joins, the name columns ending in a comma, and range
                ' conditions that each end in AND.
                Case enmTyohyo.Toksk
                    MakeSql_Toksk(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.HinBnr
                    MakeSql_HinBnr(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.Hin
                    MakeSql_Hin(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.Tanto
                    MakeSql_Tanto(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.TokHin
                    MakeSql_TokHin(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.HinBnrHin
                    MakeSql_HinBnrHin(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.TanToksk
                    MakeSql_TanToksk(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.TanHinBnr
                    MakeSql_TanHinBnr(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
                Case enmTyohyo.TanHin
                    MakeSql_TanHin(sb_Col, sb_JoinDt, sb_Group, sb_JoinNm, sb_ColNm, sb_Joken)
            End Select


            '強化期間の抽出
            sb_Sql.AppendLine("SELECT ")
            ' The period number is written into the SQL as a constant column. Rows from both
            ' queries can still be told apart after the merge, and Make_HyojiTbl can sort them by
            ' period within a key.
            sb_Sql.AppendLine(PI_KikanNo & " AS KIKAN_NO, ")                ' 期間番号（①or②）
            sb_Sql.AppendLine("A.SYUKEI_1, ")                               ' 集計単位１
            sb_Sql.AppendLine("A.SYUKEI_2, ")                               ' 集計単位２
            ' The name columns from the MakeSql step end with a comma, so A.DENKU_CD can follow
            ' them directly.
            sb_Sql.AppendLine(sb_ColNm.ToString)                            ' 集計単位名称
            sb_Sql.AppendLine("A.DENKU_CD, ")                               ' 伝区
            ' IsNull turns a NULL sum into 0. Make_HyojiTbl reads these values with CDec and adds
            ' them, so it never receives DBNull here.
            sb_Sql.AppendLine("IsNull(SUR, 0) AS SUR, ")                    ' 数量
            sb_Sql.AppendLine("IsNull(ZEIOFF, 0) AS ZEIOFF, ")              ' 金額
            sb_Sql.AppendLine("IsNull(GEN_ZEIOFF, 0) AS GEN_ZEIOFF  ")      ' 現単価金額
            sb_Sql.AppendLine("FROM ")
            sb_Sql.AppendLine("(SELECT ")
            sb_Sql.AppendLine(sb_Col.ToString)                              ' 集計単位を出力
            sb_Sql.AppendLine(" B.DENKU_CD, ")                              ' 伝区
            sb_Sql.AppendLine(" SUM(B.SUR) AS SUR, ")                       ' 数量
            sb_Sql.AppendLine(" SUM(B.ZEIOFF) AS ZEIOFF, ")                 ' 金額
            sb_Sql.AppendLine(" SUM(B.GEN_ZEIOFF) AS GEN_ZEIOFF ")          ' 現単価金額
            sb_Sql.AppendLine("FROM ")
            sb_Sql.AppendLine(" D11_URI_HD AS H ")
            ''売上詳細データ
            sb_Sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            '検索に使うマスタの結合
            sb_Sql.AppendLine(sb_JoinDt.ToString)

            ''条件部
            sb_Sql.AppendLine("WHERE ")
            ' Every condition in this WHERE clause ends in AND. The company clause appended last
            ' closes the chain without one, so any new condition must be placed before it and must
            ' end in AND.
            sb_Sql.AppendLine(" H.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")                                  ' 経理状況フラグ

            ' Period 1 uses KikanFr and KikanTo, and any other period number uses the second pair.
            ' An empty bound is left out, so with both bounds empty the period has no date limit
            ' at all.
            If PI_KikanNo = 1 Then

                ''集計期間
                If m_Joken.KikanFr <> "" Then sb_Sql.AppendLine(" H.DEN_YMD >= '" & SqlStr(m_Joken.KikanFr) & "' AND ") ' 伝票日付（開始）
                If m_Joken.KikanTo <> "" Then sb_Sql.AppendLine(" H.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ") ' 伝票日付（終了）

            Else
                ''集計期間
                If m_Joken.KikanFr2 <> "" Then sb_Sql.AppendLine(" H.DEN_YMD >= '" & SqlStr(m_Joken.KikanFr2) & "' AND ") ' 伝票日付（開始）
                If m_Joken.KikanTo2 <> "" Then sb_Sql.AppendLine(" H.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo2) & "' AND ") ' 伝票日付（終了）

            End If

            '集計区分の指定条件
            sb_Sql.AppendLine(sb_Joken.ToString)

            ''事業所
            If m_Joken.JigyouCd <> "" Then sb_Sql.AppendLine(" H.JIGYOU_CD = '" & SqlStr(m_Joken.JigyouCd) & "' AND ")

            ' This clause comes last so that the trailing AND of every optional condition before
            ' it has something to join to.
            sb_Sql.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            ''集計単位でグループ化を行う
            sb_Sql.AppendLine("GROUP BY DENKU_CD, " & sb_Group.ToString & " ")

            ''すべて0の物は表示しない指定
            If m_Joken.Hyoji_HinType Then
                ' SUR, ZEIOFF and GEN_ZEIOFF here refer to the detail columns. For example, a
                ' group with a quantity of 5 and both amounts 0 is kept when Hyoji_HinType is
                ' True, and dropped otherwise.
                sb_Sql.AppendLine("HAVING NOT (SUM(SUR) = 0 AND SUM(ZEIOFF) = 0 AND SUM(GEN_ZEIOFF) = 0) ")
            Else
                sb_Sql.AppendLine("HAVING NOT (SUM(ZEIOFF) = 0 AND SUM(GEN_ZEIOFF) = 0) ")
            End If

            ' This closes derived table A. The name joins that follow match master rows against
            ' A.SYUKEI_1 and A.SYUKEI_2.
            sb_Sql.AppendLine(") AS A ")
            sb_Sql.AppendLine(sb_JoinNm.ToString)

            ' The period number is passed as the third argument. GetData expects period 1's rows
            ' in Tables(0) and period 2's rows in Tables(1), and it merges the second into the
            ' first.
            sqlADP = gcnnMain.ExecuteAdapter(sb_Sql.ToString, PO_ds, PI_KikanNo)

            If sqlADP < 0 Then
                ' A negative adapter result replaces any message with this fixed text, and the
                ' jump keeps the return value at -255.
                PO_ErrMsg = "データの読み込みに失敗しました"
                GoTo GetData_Err
            End If

            GetData_Kikan = 0

GetData_Err:

        Catch ex As System.Exception
            ' Same message format as in GetData, naming this method from stack frame 0.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name

        Finally

        End Try


    End Function

    '********************************************************************************
    '*  処理概要：取引先
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_Toksk(ByRef PO_Col As System.Text.StringBuilder, _
                              ByRef PO_JoinDt As System.Text.StringBuilder, _
                              ByRef PO_Group As System.Text.StringBuilder, _
                              ByRef PO_JoinNm As System.Text.StringBuilder, _
                              ByRef PO_NmCol As System.Text.StringBuilder, _
                              ByRef PO_Joken As System.Text.StringBuilder)

        ' Single-level grouping by the header's H.TOKSK_CD. SYUKEI_2 is fixed to '' so every
        ' report type returns the same column set, which lets Make_HyojiTbl read them all the same
        ' way.
        PO_Col.AppendLine(" H.TOKSK_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")

        PO_JoinDt.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON H.TOKSK_CD = TK.TOKSK_CD AND TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_Group.Append(" H.TOKSK_CD ")

        ' The alias M1 here must match M1.TOKSK_NM1 in the name columns. It is a LEFT JOIN, and
        ' IsNull turns a code with no master row into an empty name.
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M1 ON A.SYUKEI_1 = M1.TOKSK_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.TOKSK_NM1, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

        ' A bound is used only when it is not blank after Trim, but the comparison uses the
        ' untrimmed value. Each fragment ends in AND so it fits before the company clause.
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：品番分類
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_HinBnr(ByRef PO_Col As System.Text.StringBuilder, _
                              ByRef PO_JoinDt As System.Text.StringBuilder, _
                              ByRef PO_Group As System.Text.StringBuilder, _
                              ByRef PO_JoinNm As System.Text.StringBuilder, _
                              ByRef PO_NmCol As System.Text.StringBuilder, _
                              ByRef PO_Joken As System.Text.StringBuilder)

        ' The classification column is named by appending HinBnrNo, so HinBnrNo 2 reads
        ' HN.HIN_BNR_CD2. IsNull puts products with no classification, or with no product master
        ' row, under the key ''.
        PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", '') AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")

        ' This join is required in the inner query, because the key column, the GROUP BY list and
        ' the range conditions all refer to HN.
        PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_Group.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " ")

        ' HIN_BNR_KBN is matched to the same HinBnrNo, for example '2'. This way a code that
        ' exists at several classification levels resolves to the name for the chosen level only.
        PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M1 ON A.SYUKEI_1 = M1.HIN_BNR_CD AND M1.HIN_BNR_KBN = '" & m_Joken.HinBnrNo & "' AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "'")

        PO_NmCol.AppendLine(" IsNull(M1.HIN_BNR_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

        ' The range bounds compare against the same numbered classification column that is used
        ' for grouping.
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：品番
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_Hin(ByRef PO_Col As System.Text.StringBuilder, _
                            ByRef PO_JoinDt As System.Text.StringBuilder, _
                            ByRef PO_Group As System.Text.StringBuilder, _
                            ByRef PO_JoinNm As System.Text.StringBuilder, _
                            ByRef PO_NmCol As System.Text.StringBuilder, _
                            ByRef PO_Joken As System.Text.StringBuilder)

        ' The product code is taken from the detail line B itself, so no extra join is needed in
        ' the inner query. The product master is joined only in the outer query, to get the name.
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")

        PO_Group.Append(" B.HIN_CD ")

        ' M1 matches M1.HIN_NM in the name columns. The join uses the outer A.SYUKEI_1, so the
        ' name lookup happens once per grouped row.
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M1 ON A.SYUKEI_1 = M1.HIN_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.HIN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

        ' The range applies to B.HIN_CD in the inner WHERE, so it filters detail lines before they
        ' are summed.
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：担当
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_Tanto(ByRef PO_Col As System.Text.StringBuilder, _
                              ByRef PO_JoinDt As System.Text.StringBuilder, _
                              ByRef PO_Group As System.Text.StringBuilder, _
                              ByRef PO_JoinNm As System.Text.StringBuilder, _
                              ByRef PO_NmCol As System.Text.StringBuilder, _
                              ByRef PO_Joken As System.Text.StringBuilder)

        ' The key comes from the header's H.TAN_CD, and there is no join in the inner query.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" '' AS SYUKEI_2, ")

        PO_Group.Append(" H.TAN_CD ")

        ' The M29_TANTO join supplies TAN_NM for the name column, with '' when the code has no
        ' master row.
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" '' AS SYUKEI_NM_2, ")

        ' Both bounds are optional, and each ends in AND like the other fragments.
        If m_Joken.TitleCdFr.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：取引先／品番
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_TokHin(ByRef PO_Col As System.Text.StringBuilder, _
                               ByRef PO_JoinDt As System.Text.StringBuilder, _
                               ByRef PO_Group As System.Text.StringBuilder, _
                               ByRef PO_JoinNm As System.Text.StringBuilder, _
                               ByRef PO_NmCol As System.Text.StringBuilder, _
                               ByRef PO_Joken As System.Text.StringBuilder)

        ' Two-level grouping: SYUKEI_1 is the header's customer code and SYUKEI_2 is the detail's
        ' product code. Make_HyojiTbl starts a subtotal each time SYUKEI_1 changes.
        PO_Col.AppendLine(" H.TOKSK_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")

        PO_JoinDt.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON H.TOKSK_CD = TK.TOKSK_CD AND TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_Group.Append(" H.TOKSK_CD, B.HIN_CD ")

        ' The two name joins use aliases M1 and M2, matching the first and second name columns.
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M1 ON A.SYUKEI_1 = M1.TOKSK_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.TOKSK_NM1, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') AS SYUKEI_NM_2, ")

        '条件①（取引先）
        If m_Joken.TitleCdFr.Trim <> "" Then
            ' TitleCdFr and TitleCdTo limit the first-level key, and TitleCdFr2 and TitleCdTo2
            ' limit the second-level key. Any blank bound is left out.
            PO_Joken.Append(" H.TOKSK_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

        '条件②（品番)
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：品番分類／品番
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_HinBnrHin(ByRef PO_Col As System.Text.StringBuilder, _
                                  ByRef PO_JoinDt As System.Text.StringBuilder, _
                                  ByRef PO_Group As System.Text.StringBuilder, _
                                  ByRef PO_JoinNm As System.Text.StringBuilder, _
                                  ByRef PO_NmCol As System.Text.StringBuilder, _
                                  ByRef PO_Joken As System.Text.StringBuilder)

        ' The first level is the numbered classification column, for example HIN_BNR_CD1 when
        ' HinBnrNo is 1. The second level is the product code of the detail line.
        PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", '') AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")

        ' HN is needed in the inner query for the classification key, the grouping and the
        ' first-level range.
        PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_Group.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", B.HIN_CD ")

        ' The classification name join is limited to the level given by HinBnrNo. The product name
        ' comes from a second join on SYUKEI_2.
        PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M1 ON A.SYUKEI_1 = M1.HIN_BNR_CD  AND M1.HIN_BNR_KBN = '" & m_Joken.HinBnrNo & "' AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.HIN_BNR_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') AS SYUKEI_NM_2, ")

        '条件①（品番分類）
        If m_Joken.TitleCdFr.Trim <> "" Then
            ' Range ① applies to the classification column, and range ② applies to B.HIN_CD.
            PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

        '条件②（品番)
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：担当／取引先
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_TanToksk(ByRef PO_Col As System.Text.StringBuilder, _
                                 ByRef PO_JoinDt As System.Text.StringBuilder, _
                                 ByRef PO_Group As System.Text.StringBuilder, _
                                 ByRef PO_JoinNm As System.Text.StringBuilder, _
                                 ByRef PO_NmCol As System.Text.StringBuilder, _
                                 ByRef PO_Joken As System.Text.StringBuilder)

        ' Both keys come from the header: the staff code is the first level and the customer code
        ' is the second.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" H.TOKSK_CD AS SYUKEI_2, ")

        PO_JoinDt.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON H.TOKSK_CD = TK.TOKSK_CD AND TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_Group.Append(" H.TAN_CD, H.TOKSK_CD ")

        ' M1 resolves the staff name and M2 resolves the customer name. Each becomes '' when there
        ' is no master row.
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M32_TOKSK AS M2 ON A.SYUKEI_2 = M2.TOKSK_CD AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.TOKSK_NM1, '') AS SYUKEI_NM_2, ")

        '条件①（担当）
        If m_Joken.TitleCdFr.Trim <> "" Then
            ' Range ① bounds H.TAN_CD and range ② bounds H.TOKSK_CD. Every fragment ends in AND.
            PO_Joken.Append(" H.TAN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

        '条件②（取引先)
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" H.TOKSK_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：担当／品番分類
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_TanHinBnr(ByRef PO_Col As System.Text.StringBuilder, _
                                  ByRef PO_JoinDt As System.Text.StringBuilder, _
                                  ByRef PO_Group As System.Text.StringBuilder, _
                                  ByRef PO_JoinNm As System.Text.StringBuilder, _
                                  ByRef PO_NmCol As System.Text.StringBuilder, _
                                  ByRef PO_Joken As System.Text.StringBuilder)

        ' The staff code is the first level. The second level is the numbered classification
        ' column, with '' for products that have no classification.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" IsNull(HN.HIN_BNR_CD" & m_Joken.HinBnrNo & ", '') AS SYUKEI_2, ")

        ' The product master join is needed because the second key, the grouping and range ② all
        ' read HN.
        PO_JoinDt.AppendLine(" LEFT JOIN M52_HIN AS HN ON B.HIN_CD = HN.HIN_CD AND HN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_Group.Append(" H.TAN_CD, HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " ")

        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        ' The classification name join is limited to the level given by HinBnrNo, the same way as
        ' in the other classification report types.
        PO_JoinNm.AppendLine(" LEFT JOIN M51_HIN_BNR AS M2 ON A.SYUKEI_2 = M2.HIN_BNR_CD  AND M2.HIN_BNR_KBN = '" & m_Joken.HinBnrNo & "' AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_BNR_NM, '') AS SYUKEI_NM_2, ")

        '条件①（担当）
        If m_Joken.TitleCdFr.Trim <> "" Then
            ' Range ① bounds the staff code, and range ② bounds the numbered classification
            ' column.
            PO_Joken.Append(" H.TAN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

        '条件②（品番分類)
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" HN.HIN_BNR_CD" & m_Joken.HinBnrNo & " <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub

    '********************************************************************************
    '*  処理概要：担当／品番
    '*  引数：ARG1 - PO_Col(OUT)  : 追加列
    '*        ARG2 - PO_JoinDt(OUT)      : 結合処理
    '*        ARG3 - PO_Group(OUT)     : グループ
    '*        ARG4 - PO_JoinNm(OUT)        : 名称結合
    '*        ARG5 - PO_NmCol(OUT)  : 名称取得
    '*        ARG6 - PO_Joken(OUT)      : 条件
    '********************************************************************************
    Private Sub MakeSql_TanHin(ByRef PO_Col As System.Text.StringBuilder, _
                               ByRef PO_JoinDt As System.Text.StringBuilder, _
                               ByRef PO_Group As System.Text.StringBuilder, _
                               ByRef PO_JoinNm As System.Text.StringBuilder, _
                               ByRef PO_NmCol As System.Text.StringBuilder, _
                               ByRef PO_Joken As System.Text.StringBuilder)

        ' The staff code from the header and the product code from the detail line need no join in
        ' the inner query.
        PO_Col.AppendLine(" H.TAN_CD AS SYUKEI_1, ")
        PO_Col.AppendLine(" B.HIN_CD AS SYUKEI_2, ")

        PO_Group.Append(" H.TAN_CD, B.HIN_CD ")

        ' M1 gives the staff name and M2 gives the product name. Both names are looked up only in
        ' the outer query.
        PO_JoinNm.AppendLine(" LEFT JOIN M29_TANTO AS M1 ON A.SYUKEI_1 = M1.TAN_CD AND M1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        PO_JoinNm.AppendLine(" LEFT JOIN M52_HIN AS M2 ON A.SYUKEI_2 = M2.HIN_CD AND M2.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        PO_NmCol.AppendLine(" IsNull(M1.TAN_NM, '') AS SYUKEI_NM_1, ")
        PO_NmCol.AppendLine(" IsNull(M2.HIN_NM, '') AS SYUKEI_NM_2, ")

        '条件①（担当）
        If m_Joken.TitleCdFr.Trim <> "" Then
            ' Range ① bounds H.TAN_CD, and range ② bounds B.HIN_CD.
            PO_Joken.Append(" H.TAN_CD >= '" & SqlStr(m_Joken.TitleCdFr) & "' AND ")
        End If
        If m_Joken.TitleCdTo.Trim <> "" Then
            PO_Joken.Append(" H.TAN_CD <= '" & SqlStr(m_Joken.TitleCdTo) & "' AND ")
        End If

        '条件②（品番)
        If m_Joken.TitleCdFr2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD >= '" & SqlStr(m_Joken.TitleCdFr2) & "' AND ")
        End If
        If m_Joken.TitleCdTo2.Trim <> "" Then
            PO_Joken.Append(" B.HIN_CD <= '" & SqlStr(m_Joken.TitleCdTo2) & "' AND ")
        End If

    End Sub



    '********************************************************************************
    '*  処理概要：表示用データテーブルの作成処理
    '*  引数：ARG1 - PI_dsTmp(IN)  : 集計処理完了したデータセット
    '*        ARG2 - PO_ds(OUT)    : 表示用レイアウトのデータセット
    '*        ARG3 - PO_ErrMsg(OUT): エラーメッセージ
    '*  戻値：  0   : 正常
    '*      ：  0以外 : 異常
    '********************************************************************************
    Private Function Make_HyojiTbl(ByRef PI_dsTmp As DataSet, _
                                   ByRef PO_ds As DataSet, _
                                   ByRef PO_ErrMsg As String) As Integer

        ' Turns the merged period rows into report rows using a control break on sorted keys. Each
        ' source row adds its amounts to three places kept in step: the current display row, the
        ' per-first-key subtotal w_Kei, and the grand total w_TotalKei. Subtotals are produced
        ' only for two-level report types, meaning values above Tanto. A grand total row is always
        ' added at the end, and the finished table or tables are added to PO_ds.
        Dim rowHyo As DataRow

        ' Both totals must be initialized before use, because typKei's arrays are Nothing until
        ' Initialize allocates them.
        Dim w_Kei As New typKei             ' 各集計地点小計用
        Dim w_TotalKei As New typKei        ' 総計

        Dim drArr As DataRow()
        Dim dtSEW As DataTable

        Dim w_dec_Arari As Decimal          ' 粗利益計算用
        Dim w_dec_Kingaku As Decimal        ' 対象金額
        Dim w_int_Past As Integer
        Dim w_int_Flg As Integer            ' 新規行作成判定用
        Dim w_str_Ctrl1 As String
        Dim w_str_Ctrl2 As String

        Dim w_Kikan As Integer              ' 対象期間（①or②）
        Dim w_Suryo As Decimal              ' 対象数量

        Dim w_int_Row As Integer            ' 集計対象行

        Make_HyojiTbl = -255

        Try

            '**エラーメッセージの初期化
            PO_ErrMsg = ""

            '*** 処理変数初期化
            w_Kei.Initialize()
            w_TotalKei.Initialize()

            '**表示用データテーブルの作成
            dtSEW = New DataTable

            ''** ヘッダー設定 **
            dtSEW.TableName = "Hyoji"
            '集計単位をヘッダーに設定
            dtSEW.Columns.Add("SYUKEI_1", GetType(String))
            ' Each period gets ten decimal columns named with the prefix "1_" or "2_". This lets
            ' KIKAN_NO select a column by joining strings, so w_Kikan 2 with "_URI" gives "2_URI".
            dtSEW.Columns.Add("SYUKEI_2", GetType(String))
            dtSEW.Columns.Add("SYUKEI_NM_1", GetType(String))
            dtSEW.Columns.Add("SYUKEI_NM_2", GetType(String))
            ''強化期間①
            dtSEW.Columns.Add("1_URI", GetType(Decimal))
            dtSEW.Columns.Add("1_HEN", GetType(Decimal))
            dtSEW.Columns.Add("1_NEB", GetType(Decimal))
            dtSEW.Columns.Add("1_KEI", GetType(Decimal))
            dtSEW.Columns.Add("1_URI_IGAI", GetType(Decimal))
            dtSEW.Columns.Add("1_JUN_URI", GetType(Decimal))
            dtSEW.Columns.Add("1_ARA", GetType(Decimal))
            dtSEW.Columns.Add("1_SUR_URI", GetType(Decimal))
            dtSEW.Columns.Add("1_SUR_HEN", GetType(Decimal))
            dtSEW.Columns.Add("1_SUR_JUN", GetType(Decimal))
            ''強化期間②
            dtSEW.Columns.Add("2_URI", GetType(Decimal))
            dtSEW.Columns.Add("2_HEN", GetType(Decimal))
            dtSEW.Columns.Add("2_NEB", GetType(Decimal))
            dtSEW.Columns.Add("2_KEI", GetType(Decimal))
            dtSEW.Columns.Add("2_URI_IGAI", GetType(Decimal))
            dtSEW.Columns.Add("2_JUN_URI", GetType(Decimal))
            dtSEW.Columns.Add("2_ARA", GetType(Decimal))
            dtSEW.Columns.Add("2_SUR_URI", GetType(Decimal))
            dtSEW.Columns.Add("2_SUR_HEN", GetType(Decimal))
            dtSEW.Columns.Add("2_SUR_JUN", GetType(Decimal))

            ' m_dtNow must point at dtSEW before Make_HyojiNewRow is called, because that function
            ' builds rows from m_dtNow's schema.
            m_dtNow = dtSEW

            ''まず期間データ全部をグループ順にソートして、対象期間がわかった状態で繰り返す
            ''事前にグループ化されたデータセット（PI_dsTmp)をSelectソート
            drArr = PI_dsTmp.Tables(0).Select("", "SYUKEI_1 ASC, SYUKEI_2 ASC, KIKAN_NO ASC ")

            ''コントロールブレイク判定用変数の初期化
            w_str_Ctrl1 = ""
            ' These hold the key pair of the last display row created. On the first pass
            ' w_int_Past is 0, which forces a new row whatever these values are.
            w_str_Ctrl2 = ""

            ''***ソート済みデータを順に表示用データへ集計する
            For w_int_Past = 0 To drArr.Length - 1

                ''***1-1 小計出さなくてはならないタイミング？***
                ''★項目１（SYUKEI_1 ）が変わる、をBreak条件とする
                If w_int_Past <> 0 AndAlso m_Joken.Tyohyo > enmTyohyo.Tanto AndAlso w_str_Ctrl1 <> CStr(drArr(w_int_Past).Item("SYUKEI_1")) Then
                    '前行の更新をまず追加
                    Add_HyojiKeiRow(drArr(w_int_Past - 1), w_Kei)
                    ' This is reached when the first key changes on a two-level report, after the
                    ' previous key's subtotal has been written using the previous source row for
                    ' its label. With KaiSheet, the finished table, including that subtotal, goes
                    ' into PO_ds, and a new table takes over. Without KaiSheet, all keys stay in
                    ' one table.
                    If m_Joken.Tyohyo > enmTyohyo.Tanto AndAlso m_Joken.KaiSheet Then
                        ''改シートの場合
                        PO_ds.Tables.Add(m_dtNow)

                        ' Clone copies the columns but no rows. TableName gets the table count,
                        ' for example 1 after the first sheet, which Option Strict Off converts to
                        ' text.
                        dtSEW = dtSEW.Clone
                        dtSEW.TableName = PO_ds.Tables.Count
                        ' dtSEW and m_dtNow must switch together. The loop writes through dtSEW,
                        ' while Make_HyojiNewRow and Add_HyojiKeiRow write through m_dtNow.
                        m_dtNow = dtSEW
                    End If
                    ' Initialize allocates fresh zeroed arrays so the next first key's subtotal
                    ' starts at zero. w_TotalKei is left alone and keeps summing.
                    w_Kei.Initialize()
                End If

                ''***1-2 表示用データに新しい行を追加するタイミング？
                ''前行と項目１が異なる場合は新しい行を作る

                If (w_int_Past <> 0 AndAlso w_str_Ctrl1 = CStr(drArr(w_int_Past).Item("SYUKEI_1"))) Then
                    ' The flag is 0 only when the first key equals the previous one. In that case
                    ' a new row is made only if the second key differs. A flag of 1 forces a new
                    ' row when the first key changes even though the second key matches, for
                    ' example (A,x) followed by (B,x).
                    w_int_Flg = 0
                Else
                    w_int_Flg = 1     ' 1で通す
                End If

                If w_int_Flg = 1 Or w_str_Ctrl2 <> CStr(drArr(w_int_Past).Item("SYUKEI_2")) Then
                    ''新しい行を作る
                    rowHyo = Make_HyojiNewRow()
                    rowHyo.Item("SYUKEI_1") = CStr(drArr(w_int_Past).Item("SYUKEI_1"))
                    rowHyo.Item("SYUKEI_2") = CStr(drArr(w_int_Past).Item("SYUKEI_2"))
                    rowHyo.Item("SYUKEI_NM_1") = CStr(drArr(w_int_Past).Item("SYUKEI_NM_1"))
                    rowHyo.Item("SYUKEI_NM_2") = CStr(drArr(w_int_Past).Item("SYUKEI_NM_2"))

                    ' dtSEW and m_dtNow are the same table here, so the row goes into the current
                    ' target table.
                    dtSEW.Rows.Add(rowHyo)

                    ''コントロールブレイクキーの保持
                    w_str_Ctrl1 = CStr(drArr(w_int_Past).Item("SYUKEI_1"))
                    ' These keys are saved so the next source row can be compared with them.
                    ' Period 2 of the same pair then finds them equal and adds to this row.
                    w_str_Ctrl2 = CStr(drArr(w_int_Past).Item("SYUKEI_2"))
                End If

                ''***1-3 集計処理***

                ''このときの対象行（追加された場合は最後の行、それ以外の場合もキーが同じ最終行となる）
                w_int_Row = (dtSEW.Rows.Count - 1)

                ''現在の対象期間
                w_Kikan = drArr(w_int_Past).Item("KIKAN_NO")
                ' The target is the last row of dtSEW. A row with an unchanged key pair adds to
                ' the row created for that pair. A subtotal row is never last at this point,
                ' because a key change always creates a new detail row after it. w_Kikan, 1 or 2,
                ' selects both the column prefix and the index into the typKei arrays, and index 0
                ' is never used.
                w_dec_Kingaku = drArr(w_int_Past).Item("ZEIOFF")
                w_Suryo = drArr(w_int_Past).Item("SUR")

                ''伝区によって集計する項目を判断
                Select Case CStr(drArr(w_int_Past).Item("DENKU_CD"))
                    ' Codes 510 and 520 are sales: the amount goes to URI, and the quantity goes
                    ' to SUR_URI and SUR_JUN.
                    Case "510", "520"  '売上
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI")) + w_dec_Kingaku
                        w_Kei.Uriage(w_Kikan) = w_Kei.Uriage(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.Uriage(w_Kikan) = w_TotalKei.Uriage(w_Kikan) + w_dec_Kingaku

                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_URI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_URI")) + w_Suryo
                        w_Kei.UriageSur(w_Kikan) = w_Kei.UriageSur(w_Kikan) + w_Suryo
                        w_TotalKei.UriageSur(w_Kikan) = w_TotalKei.UriageSur(w_Kikan) + w_Suryo

                        '強化率計算用
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_JUN") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_JUN")) + w_Suryo
                        w_Kei.JunSur(w_Kikan) = w_Kei.JunSur(w_Kikan) + w_Suryo
                        w_TotalKei.JunSur(w_Kikan) = w_TotalKei.JunSur(w_Kikan) + w_Suryo
                    ' Codes 512 and 522 are discounts: the amount goes to NEB and URI_IGAI, and
                    ' the quantity is not counted anywhere.
                    Case "512", "522"  '値引
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_NEB") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_NEB")) + w_dec_Kingaku
                        w_Kei.Nebiki(w_Kikan) = w_Kei.Nebiki(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.Nebiki(w_Kikan) = w_TotalKei.Nebiki(w_Kikan) + w_dec_Kingaku

                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI_IGAI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI_IGAI")) + w_dec_Kingaku
                        w_Kei.UriIgai(w_Kikan) = w_Kei.UriIgai(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.UriIgai(w_Kikan) = w_TotalKei.UriIgai(w_Kikan) + w_dec_Kingaku
                    ' Codes 511 and 521 are returns: the amount goes to HEN and URI_IGAI, and the
                    ' quantity goes to SUR_HEN and SUR_JUN.
                    Case "511", "521"  '返品
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_HEN") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_HEN")) + CDec(drArr(w_int_Past).Item("ZEIOFF"))
                        w_Kei.Henhin(w_Kikan) = w_Kei.Henhin(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.Henhin(w_Kikan) = w_TotalKei.Henhin(w_Kikan) + w_dec_Kingaku

                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI_IGAI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI_IGAI")) + w_dec_Kingaku
                        w_Kei.UriIgai(w_Kikan) = w_Kei.UriIgai(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.UriIgai(w_Kikan) = w_TotalKei.UriIgai(w_Kikan) + w_dec_Kingaku

                        ' SUR_JUN adds sales and return quantities exactly as stored. For example,
                        ' 10 and -2 give 8.
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_HEN") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_HEN")) + w_Suryo
                        w_Kei.HenhinSur(w_Kikan) = w_Kei.HenhinSur(w_Kikan) + w_Suryo
                        w_TotalKei.HenhinSur(w_Kikan) = w_TotalKei.HenhinSur(w_Kikan) + w_Suryo

                        '強化率計算用
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_JUN") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_SUR_JUN")) + w_Suryo
                        w_Kei.JunSur(w_Kikan) = w_Kei.JunSur(w_Kikan) + w_Suryo
                        w_TotalKei.JunSur(w_Kikan) = w_TotalKei.JunSur(w_Kikan) + w_Suryo
                    ' Any other slip code counts as expense: the amount goes to KEI and URI_IGAI,
                    ' and its quantity is ignored.
                    Case Else          '経費
                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_KEI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_KEI")) + w_dec_Kingaku
                        w_Kei.Keihi(w_Kikan) = w_Kei.Keihi(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.Keihi(w_Kikan) = w_TotalKei.Keihi(w_Kikan) + w_dec_Kingaku

                        dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI_IGAI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_URI_IGAI")) + w_dec_Kingaku
                        w_Kei.UriIgai(w_Kikan) = w_Kei.UriIgai(w_Kikan) + w_dec_Kingaku
                        w_TotalKei.UriIgai(w_Kikan) = w_TotalKei.UriIgai(w_Kikan) + w_dec_Kingaku

                End Select

                '純売上計算
                dtSEW.Rows(w_int_Row).Item(w_Kikan & "_JUN_URI") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_JUN_URI")) + w_dec_Kingaku
                w_Kei.JunUri(w_Kikan) = w_Kei.JunUri(w_Kikan) + w_dec_Kingaku
                w_TotalKei.JunUri(w_Kikan) = w_TotalKei.JunUri(w_Kikan) + w_dec_Kingaku

                '粗利益計算
                w_dec_Arari = (w_dec_Kingaku - CDec(drArr(w_int_Past).Item("GEN_ZEIOFF")))
                dtSEW.Rows(w_int_Row).Item(w_Kikan & "_ARA") = CDec(dtSEW.Rows(w_int_Row).Item(w_Kikan & "_ARA")) + w_dec_Arari
                w_Kei.Arari(w_Kikan) = w_Kei.Arari(w_Kikan) + w_dec_Arari
                w_TotalKei.Arari(w_Kikan) = w_TotalKei.Arari(w_Kikan) + w_dec_Arari


            Next

            ''最後に最終小計（残っているw_Keiを全て出力）
            ''***1-1 小計出さなくてはならないタイミング？***
            ''★項目１（SYUKEI_1 ）が変わる、をBreak条件とする
            If m_Joken.Tyohyo > enmTyohyo.Tanto AndAlso m_dtNow.Rows.Count <> 0 Then
                ''ループ内で１行前のデータは追加されているので、そのデータを格納する
                Add_HyojiKeiRow(m_dtNow.Rows(m_dtNow.Rows.Count - 1), w_Kei)
            End If

            ''総合計を追加
            Add_HyojiKeiRow(Nothing, w_TotalKei)

            ' The last key's subtotal and the grand total have just been written into m_dtNow, so
            ' the table is added only now. With no source rows, it holds only a grand total row of
            ' zeros.
            PO_ds.Tables.Add(m_dtNow)

            ' This is the only place the result becomes 0.
            Make_HyojiTbl = 0

Make_HyojiTbl_Err:

        Catch ex As System.Exception
            ' Same message format as the other methods, naming this method from stack frame 0.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name

        Finally

        End Try

    End Function

    '********************************************************************************
    '*  処理概要：表示用新規行の作成処理
    '*  引数：なし
    '*  戻値：新規行インスタンス
    '********************************************************************************
    Private Function Make_HyojiNewRow() As DataRow
        ' Builds the row from m_dtNow's schema, so it always matches whichever table is the
        ' current target. Every numeric column is set to zero so the loop's CDec-and-add never
        ' meets DBNull.
        Dim rowSEW As DataRow

        ' 新しい行を作成
        rowSEW = m_dtNow.NewRow

        ''列項目の初期化
        rowSEW.Item("SYUKEI_1") = ""
        rowSEW.Item("SYUKEI_2") = ""
        rowSEW.Item("SYUKEI_NM_1") = ""
        rowSEW.Item("SYUKEI_NM_2") = ""

        ''項目の初期化
        For i As Integer = 1 To 2
            ' Covers both period prefixes, 1 and 2, and zeroes all ten columns for each.
            rowSEW.Item(i & "_URI") = 0
            rowSEW.Item(i & "_NEB") = 0
            rowSEW.Item(i & "_HEN") = 0
            rowSEW.Item(i & "_KEI") = 0
            rowSEW.Item(i & "_URI_IGAI") = 0
            rowSEW.Item(i & "_JUN_URI") = 0
            rowSEW.Item(i & "_ARA") = 0
            rowSEW.Item(i & "_SUR_URI") = 0
            rowSEW.Item(i & "_SUR_HEN") = 0
            rowSEW.Item(i & "_SUR_JUN") = 0
        Next

        ' The row is returned detached. Callers add it to the table themselves.
        Make_HyojiNewRow = rowSEW

    End Function

    '********************************************************************************
    '*  処理概要：集計行作成処理
    '*  引数：ARG1(PI_dr)   - こちらの行に小計データが格納されているデータ行
    '*      ：ARG2(PI_Kei)  - 小計データを保持している書式（typKei)
    '*  戻値：なし
    '********************************************************************************
    Private Sub Add_HyojiKeiRow(ByRef PI_dr As DataRow, ByRef PI_Kei As typKei)
        ' Appends one total row to m_dtNow. When PI_dr is Nothing it writes the grand total.
        ' Otherwise it writes a subtotal whose key and label are taken from PI_dr. The amounts are
        ' copied from PI_Kei for periods 1 and 2.
        Dim rowSEW As DataRow

        ''新しい行を生成
        rowSEW = Make_HyojiNewRow()

        ''項目1、項目2を変更
        If PI_dr Is Nothing Then
            'PI_dr が Nothing なら総合計を追加
            rowSEW.Item("SYUKEI_1") = ""
            ' The grand total row has empty keys, so it can be recognised only by its name label.
            rowSEW.Item("SYUKEI_2") = ""
            ' On two-level reports with KaiSheet, the grand total label goes in the second name
            ' column. In every other case it goes in the first name column.
            If m_Joken.Tyohyo > enmTyohyo.Tanto AndAlso m_Joken.KaiSheet Then
                ''改シートの場合、総合計を項目２に表示
                rowSEW.Item("SYUKEI_NM_1") = ""
                rowSEW.Item("SYUKEI_NM_2") = "* 総合計 *"
            Else
                ''通常時、総合計を項目1に表示
                rowSEW.Item("SYUKEI_NM_1") = "* 総合計 *"
                rowSEW.Item("SYUKEI_NM_2") = ""
            End If
        Else
            'PI_dr が Nothing 以外なら小計を追加
            rowSEW.Item("SYUKEI_1") = CStr(PI_dr.Item("SYUKEI_1"))
            ' A subtotal keeps PI_dr's first key and clears the second. Its label is built from
            ' PI_dr's first name, so the name ABC gives "* ABC合計 *".
            rowSEW.Item("SYUKEI_2") = ""
            rowSEW.Item("SYUKEI_NM_1") = ""
            rowSEW.Item("SYUKEI_NM_2") = "* " & CStr(PI_dr.Item("SYUKEI_NM_1")) & "合計 *"
        End If

        ''集計値の設定
        For i As Integer = 1 To 2
            ' Only indices 1 and 2 are copied, matching the column prefixes. Index 0 of each array
            ' is never read.
            rowSEW.Item(i & "_URI") = PI_Kei.Uriage(i)
            rowSEW.Item(i & "_NEB") = PI_Kei.Nebiki(i)
            rowSEW.Item(i & "_HEN") = PI_Kei.Henhin(i)
            rowSEW.Item(i & "_KEI") = PI_Kei.Keihi(i)
            rowSEW.Item(i & "_JUN_URI") = PI_Kei.JunUri(i)
            rowSEW.Item(i & "_ARA") = PI_Kei.Arari(i)
            rowSEW.Item(i & "_URI_IGAI") = PI_Kei.UriIgai(i)
            rowSEW.Item(i & "_SUR_URI") = PI_Kei.UriageSur(i)
            rowSEW.Item(i & "_SUR_HEN") = PI_Kei.HenhinSur(i)
            rowSEW.Item(i & "_SUR_JUN") = PI_Kei.JunSur(i)
        Next

        ' The row goes into whichever table m_dtNow currently names. Make_HyojiTbl therefore
        ' writes a subtotal before moving to a new sheet.
        m_dtNow.Rows.Add(rowSEW)

    End Sub

    '********************************************************************************
    '*  処理概要：SQL文字列リテラル用のエスケープ処理
    '*  引数：ARG1 - PI_Value(IN) : 対象文字列
    '*  戻値：エスケープ後の文字列
    '********************************************************************************
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value stays inside a quoted SQL literal, for example
        ' AB'C becomes AB''C. A Nothing value is returned unchanged.
        If PI_Value Is Nothing Then Return PI_Value
        Return PI_Value.Replace("'", "''")
    End Function


    ''' <summary>
    ''' Holds the selection settings that GetData and its helpers read from m_Joken. These are the
    ''' report type, up to two date ranges, an office code, the classification level, the
    ''' first-level and second-level key ranges, and the sheet-split choice. Initialize sets the
    ''' defaults: no date or key limits, period ② off, classification level 1, and the office taken
    ''' from the login office when the global setting asks for that.
    ''' </summary>
    Public Structure Joken

        '*** 中間処理用に管理する項目
        Public Tyohyo As enmTyohyo
        ''' <summary>
        ''' GetData recomputes this flag on every call from Tyohyo, so a value set in advance has no
        ''' effect.
        ''' </summary>
        Public Hyoji_HinType As Boolean     'すべて0の行は表示しないフラグ（品番単位を集計時のみTrue)

        ''' <summary>
        ''' The date bounds are placed into the SQL as quoted literals compared with H.DEN_YMD. An
        ''' empty string leaves that bound out.
        ''' </summary>
        Public KikanFr As String            ' 集計期間（開始）
        Public KikanTo As String            ' 集計期間（終了）
        Public KikanFr2 As String             ' 集計期間②（開始）
        Public KikanTo2 As String            ' 集計期間②（終了）
        ''' <summary>
        ''' When this is True GetData runs a second query for KikanFr2 and KikanTo2. When it is
        ''' False only the period ① columns receive amounts.
        ''' </summary>
        Public UseKikan2 As Boolean         ' 集計期間②を利用するかどうか

        ''' <summary>
        ''' This number is appended to HIN_BNR_CD column names and matched against HIN_BNR_KBN in
        ''' the name joins.
        ''' </summary>
        Public HinBnrNo As Integer          '集計単位の品種分類No
        ''' <summary>
        ''' When this is empty, GetData_Kikan adds no office condition.
        ''' </summary>
        Public JigyouCd As String           '事業所
        Public TokskBnrCd As String        '取引先分類（１）
        Public HinBnrCd1 As String          '品種分類（１）
        Public BukaCd As String
        ''' <summary>
        ''' TitleCdFr and TitleCdTo bound the first-level key, and the ...2 fields bound the
        ''' second-level key. Blank values mean no bound.
        ''' </summary>
        Public TitleCdFr As String          ' タイトル（開始）
        Public TitleNmFr As String          ' タイトル（開始）
        Public TitleCdTo As String          ' タイトル（終了）
        Public TitleNmTo As String          ' タイトル（終了）
        Public TitleCdFr2 As String          ' タイトル②（開始）
        Public TitleNmFr2 As String          ' タイトル②（開始）
        Public TitleCdTo2 As String          ' タイトル②（終了）
        Public TitleNmTo2 As String         ' タイトル②（終了）

        Public Jogai_0 As Boolean           ' 0行の除外（初期値Trueに設定)
        Public chkKikan2 As Boolean           ' 期間②を選択時Trueに変更

        ''' <summary>
        ''' This is honored only for report types above Tanto, where it starts a new table at each
        ''' change of the first key.
        ''' </summary>
        Public KaiSheet As Boolean          ' 改シートの有無

        ''' <summary>
        ''' 種類ごとに初期化する関数
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            Me.Tyohyo = enmTyohyo.Toksk
            Me.Hyoji_HinType = False
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.KikanFr2 = ""
            Me.KikanTo2 = ""
            Me.UseKikan2 = False
            Me.HinBnrNo = 1
            ' Uses the login office as the default only when the global setting says so. Otherwise
            ' the office is left empty, meaning no office filter.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
            Me.TokskBnrCd = ""
            Me.HinBnrCd1 = ""
            Me.BukaCd = ""
            Me.TitleCdFr = ""
            Me.TitleNmFr = ""
            Me.TitleCdTo = ""
            Me.TitleNmTo = ""
            Me.TitleCdFr2 = ""
            Me.TitleNmFr2 = ""
            Me.TitleCdTo2 = ""
            Me.TitleNmTo2 = ""

            Me.chkKikan2 = False
            Me.Jogai_0 = True
            Me.KaiSheet = False

        End Sub

    End Structure

    ''' <summary>
    ''' The numeric order matters. The code treats values above Tanto (4 to 8) as two-level reports
    ''' with subtotals and sheet splits, so any new value must keep to that order.
    ''' </summary>
    Public Enum enmTyohyo
        Toksk = 0
        HinBnr = 1
        Hin = 2
        Tanto = 3
        TokHin = 4
        HinBnrHin = 5
        TanToksk = 6
        TanHinBnr = 7
        TanHin = 8
    End Enum

    ''' <summary>
    ''' The arrays are Nothing until Initialize runs. ReDim with 2 gives indices 0 to 2, and the
    ''' period number, 1 or 2, is used directly as the index.
    ''' </summary>
    Public Structure typKei
        Public Uriage() As Decimal      ' 売上金額
        Public Nebiki() As Decimal      ' 値引き
        Public Henhin() As Decimal      ' 返品
        Public Keihi() As Decimal       ' 経費
        Public JunUri() As Decimal      ' 純売上
        Public Arari() As Decimal       ' 粗利益
        Public UriIgai() As Decimal     ' 売上以外

        Public UriageSur() As Decimal   ' 売上数量
        Public HenhinSur() As Decimal   ' 返品数量
        Public JunSur() As Decimal      ' 純売数量

        Public Sub Initialize()
            ' Calling Initialize again replaces every array with a new zeroed one, which is how
            ' Make_HyojiTbl resets a subtotal.
            ReDim Uriage(2)
            ReDim Nebiki(2)
            ReDim Henhin(2)
            ReDim Keihi(2)
            ReDim JunUri(2)
            ReDim Arari(2)
            ReDim UriIgai(2)

            ReDim UriageSur(2)
            ReDim HenhinSur(2)
            ReDim JunSur(2)

            For i As Integer = 0 To 2
                Me.Uriage(i) = 0
                Me.Nebiki(i) = 0
                Me.Henhin(i) = 0
                Me.Keihi(i) = 0
                Me.JunUri(i) = 0
                Me.Arari(i) = 0
                Me.UriIgai(i) = 0

                Me.UriageSur(i) = 0
                Me.HenhinSur(i) = 0
                Me.JunSur(i) = 0
            Next

        End Sub

    End Structure

    ''' <summary>
    ''' Holds two groups of ten decimal totals with the suffixes _1 and _2, and Initialize sets all
    ''' twenty to zero.
    ''' </summary>
    Public Structure Total

        '----- 印字(加算）用（項目1:小計項目1）-----
        Public TotalUriage_1 As Decimal
        Public TotalNebiki_1 As Decimal
        Public TotalJunuri_1 As Decimal
        Public TotalHenhin_1 As Decimal
        Public TotalKeihi_1 As Decimal
        Public TotalUriagesu_1 As Decimal
        Public TotalHenhinsu_1 As Decimal
        Public TotalJunurisu_1 As Decimal
        Public TotalArari_1 As Decimal
        Public TotalGenka_1 As Decimal

        '----- 印字(加算）用（項目2:小計項目1）-----
        Public TotalUriage_2 As Decimal
        Public TotalNebiki_2 As Decimal
        Public TotalJunuri_2 As Decimal
        Public TotalHenhin_2 As Decimal
        Public TotalKeihi_2 As Decimal
        Public TotalUriagesu_2 As Decimal
        Public TotalHenhinsu_2 As Decimal
        Public TotalJunurisu_2 As Decimal
        Public TotalArari_2 As Decimal
        Public TotalGenka_2 As Decimal

        Public Sub Initialize()

            Me.TotalUriage_1 = 0
            Me.TotalNebiki_1 = 0
            Me.TotalJunuri_1 = 0
            Me.TotalHenhin_1 = 0
            Me.TotalKeihi_1 = 0
            Me.TotalUriagesu_1 = 0
            Me.TotalHenhinsu_1 = 0
            Me.TotalJunurisu_1 = 0
            Me.TotalArari_1 = 0
            Me.TotalGenka_1 = 0

            Me.TotalUriage_2 = 0
            Me.TotalNebiki_2 = 0
            Me.TotalJunuri_2 = 0
            Me.TotalHenhin_2 = 0
            Me.TotalKeihi_2 = 0
            Me.TotalUriagesu_2 = 0
            Me.TotalHenhinsu_2 = 0
            Me.TotalJunurisu_2 = 0
            Me.TotalArari_2 = 0
            Me.TotalGenka_2 = 0

        End Sub

    End Structure

End Module
