' Builds and runs the query for the collection schedule report (回収予定表) and reshapes the result for
' an unbound grid. GetData asks SubMakeSql for the SELECT. SubMakeSql calls SubMakeJokenSql, which
' fills the shared m_JokenSql builder with WHERE fragments taken from the module-level m_Joken
' conditions. The layout in m_Joken.Tyohyo picks the columns, grouping and sort order. After
' loading, GetData splits the sales-rep layouts into one DataTable per rep, adds a subtotal row to
' each table, formats the date columns and finishes with an overall total row. m_Joken must be
' filled, normally starting from Initialize, before GetData runs.
Imports System.Text
Imports MiteRio.FK01

Module MDL_LU20_001

    ''' <summary>
    ''' WHERE fragments shared by two functions: SubMakeJokenSql clears and fills it, and SubMakeSql
    ''' appends it. Every fragment ends in AND, so some condition must always follow it.
    ''' </summary>
    Public m_JokenSql As New StringBuilder()

    ''' <summary>
    ''' 検索条件
    ''' </summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu '帳票種類
        ''' <summary>
        ''' Date bounds are converted with Com06_DDto99 before they reach SQL. An empty string on
        ''' either bound drops that side of the range, and both bounds are inclusive.
        ''' </summary>
        Dim YoteiYmdFr As String '開始 予定日
        Dim YoteiYmdTo As String '終了 予定日
        Dim SeqskCdFr As String '開始 請求先コード
        Dim SeqskCdTo As String '終了 請求先コード
        Dim NyukinGrpKbn As String '入金グループ区分
        Dim SimeYmdFr As String '開始 締め日
        Dim SimeYmdTo As String '終了 締め日
        ''' <summary>
        ''' These filters compare against customer master columns (TK), not the schedule table; an
        ''' empty value adds no condition.
        ''' </summary>
        Dim TokBnrCd As String '請求先部門コード
        Dim TokTanCd As String '請求先担当者コード
        Dim TokskKbn1 As String '請求先区分1
        Dim TokskKbn2 As String '請求先区分2
        Dim TokskKbn3 As String '請求先区分3
        Dim TokskKbn4 As String '請求先区分4
        Dim TokskKbn5 As String '請求先区分5
        ''' <summary>
        ''' Initialize pre-fills this from the login when the setting asks for it, so the report
        ''' starts limited to that office.
        ''' </summary>
        Dim TokJigyouCd As String '請求先事業所コード
        ''' <summary>
        ''' When True, schedule rows with a KAISYU_KIN of 0 are dropped before the SUM, not after
        ''' it. A customer whose nonzero rows net to 0 still appears.
        ''' </summary>
        Dim Jogai_All0 As Boolean '除外条件　入金予定金額が「0」のものを除く

        ''' <summary>
        ''' Sets every filter to empty (no condition), the layout to date then customer code, and
        ''' zero-amount exclusion to on. Call it before filling a new search so old values do not
        ''' carry into the WHERE clause.
        ''' </summary>
        Public Sub Initialize()
            Me.Tyohyo = TyohyoSyu.YoteiYmd_SeqskCd
            Me.YoteiYmdFr = ""
            Me.YoteiYmdTo = ""
            Me.SeqskCdFr = ""
            Me.SeqskCdTo = ""
            Me.NyukinGrpKbn = ""
            Me.SimeYmdFr = ""
            Me.SimeYmdTo = ""
            Me.TokBnrCd = ""
            Me.TokTanCd = ""
            Me.TokskKbn1 = ""
            Me.TokskKbn2 = ""
            Me.TokskKbn3 = ""
            Me.TokskKbn4 = ""
            Me.TokskKbn5 = ""
            ' Only the login-office setting pre-fills the office filter; any other setting leaves
            ' it open.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                'ログイン情報より設定
                Me.TokJigyouCd = FK01.gstrInpJigyou
            Else
                Me.TokJigyouCd = ""
            End If
            Me.Jogai_All0 = True
        End Sub
    End Structure

    ''' <summary>
    ''' 帳票種類
    ''' </summary>
    Public Enum TyohyoSyu
        ''' <summary>
        ''' Each value picks the SELECT columns, GROUP BY and ORDER BY in SubMakeSql. The four
        ''' EigTanto values also make GetData split the rows into one table per sales rep.
        ''' </summary>
        YoteiYmd_SeqskCd = 0     '予定日・請求先コード順
        SeqskCd_YoteiYmd         '請求先コード・予定日順
        EigTanto_YoteiYmd_SeqskCd '営業担当者・予定日・請求先コード順
        EigTanto_SeqskCd_YoteiYmd '営業担当者・請求先コード・予定日順
        ''' <summary>
        ''' The kana layouts put TK.TOKSK_KM under the SEQSK_CD alias, so for these four values that
        ''' column holds the kana instead of the code.
        ''' </summary>
        YoteiYmd_SeqskKm         '予定日・請求先カナ順
        SeqskKm_YoteiYmd         '請求先カナ・予定日順
        EigTanto_YoteiYmd_SeqskKm '営業担当者・予定日・請求先カナ順
        EigTanto_SeqskKm_YoteiYmd '営業担当者・請求先カナ・予定日順
    End Enum

    ''' <summary>
    ''' 請求額（共通）
    ''' </summary>
    Public Enum genmKinCol
        ''' <summary>
        ''' Members index the By_Kin totals array in GetData. ListEnd must stay last because it
        ''' sizes that array.
        ''' </summary>
        All = 0
        Furikomi     '振込額
        Genkin       '現金額
        Tegata       '手形額
        Kogitte      '小切手額
        Koufuri      '口座振替額
        Sonota       'その他額
        ListEnd
    End Enum

    ''' <summary>
    ''' 回収予定表データ取得
    ''' </summary>
    ''' <param name="PO_ds">データセット</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks>Grid(スプレッド)はアンバウンドなので、データセットは加工して設定してください。</remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'インターフェース
        '出力：PO_ds　 ----- データセット
        '　　：PO_ErrMsg ----- エラーメッセージ
        '復帰：0=正常、0以外=エラー

        'ローカル変数定義
        Dim L_sSQL As New StringBuilder(512)
        ' An upper bound of ListEnd - 1 gives seven slots, indices 0 to 6, one for each amount
        ' column from All to Sonota.
        Dim By_Kin(genmKinCol.ListEnd - 1) As Decimal '共通金額
        ' Stays -255 on every failure path, including the GoTo exits and the Catch; only a full
        ' run sets 0.
        Dim L_Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文の編集処理
            L_sSQL.Append(SubMakeSql(PO_ErrMsg))
            ' A message from SQL building skips both the query and the reshaping.
            If PO_ErrMsg <> "" Then GoTo GetData_END

            'データ取得
            If FK01.gcnnMain.ExecuteAdapter(L_sSQL.ToString, PO_ds, "回収予定表") < 0 Then
                PO_ErrMsg = "回収予定表データの読み込みに失敗しました"
                GoTo GetData_END
            End If

            ' Rep layouts are split into one table per GRP_CD. This relies on their ORDER BY
            ' starting with TK.EIG_TNT_CD, which keeps each rep's rows together.
            If m_Joken.Tyohyo = TyohyoSyu.EigTanto_YoteiYmd_SeqskCd _
                 Or m_Joken.Tyohyo = TyohyoSyu.EigTanto_SeqskCd_YoteiYmd _
                 Or m_Joken.Tyohyo = TyohyoSyu.EigTanto_YoteiYmd_SeqskKm _
                 Or m_Joken.Tyohyo = TyohyoSyu.EigTanto_SeqskKm_YoteiYmd Then

                ''コードの変わり目の判定
                Dim L_strGrpCd As String = "＆＆＆＆＆＆＆＆＆＆"
                Dim L_strGrpRm As String = ""

                Dim L_dtGrp As DataTable
                Dim i As Integer
                i = 0
                ' i walks the flat table. The inner While advances it past a whole group, so the
                ' outer loop only stops on the first row of each group.
                Do While (i <= (PO_ds.Tables(0).Rows.Count - 1))

                    '比較
                    If L_strGrpCd <> Convert.ToString(PO_ds.Tables(0).Rows(i)("GRP_CD")) Then
                        'コードが変わった
                        'もしくは初回
                        '新しいデータテーブル（コード毎に作ります）
                        L_dtGrp = PO_ds.Tables(0).Clone
                        'コードの変わり目の処理やキャプチャの取得
                        L_strGrpCd = Convert.ToString(PO_ds.Tables(0).Rows(i)("GRP_CD"))
                        ' The rep name becomes the table name, and later the text inside that
                        ' table's subtotal label.
                        L_strGrpRm = Convert.ToString(PO_ds.Tables(0).Rows(i)("GRP_RM"))
                        ' Copies rows while the code matches. The bounds check below ends the copy
                        ' at the last row so that Rows(i) is never read past the end.
                        While L_strGrpCd = Convert.ToString(PO_ds.Tables(0).Rows(i)("GRP_CD"))
                            '行のコピー
                            L_dtGrp.ImportRow(PO_ds.Tables(0).Rows(i))
                            i = i + 1
                            If i >= PO_ds.Tables(0).Rows.Count Then
                                Exit While
                            End If
                        End While
                        'データテーブルにコードをセットして追加
                        L_dtGrp.TableName = L_strGrpRm
                        ' Group tables are appended after the flat table. Once that table is
                        ' removed below, they sit in sort order from index 0.
                        PO_ds.Tables.Add(L_dtGrp)
                        ' Steps back one because the outer Loop adds one next. With codes A, A, B
                        ' the group ends at i = 2, drops to 1, and the increment brings the outer
                        ' loop to 2, the first B.
                        i = i - 1
                    End If
                    i = i + 1
                Loop
                'もう不要になるので削除
                PO_ds.Tables.RemoveAt(0)
            End If

            Dim j, k As Integer
            Dim dt As DataTable
            ' Runs for every layout: one table for the ungrouped layouts, one per rep otherwise.
            ' Each pass sums the amounts, formats the dates and appends a subtotal row.
            For j = 0 To PO_ds.Tables.Count - 1
                dt = PO_ds.Tables(j)
                ' Totals restart for each table, so each subtotal covers only its own rows.
                By_Kin(genmKinCol.All) = 0
                By_Kin(genmKinCol.Furikomi) = 0
                By_Kin(genmKinCol.Genkin) = 0
                By_Kin(genmKinCol.Tegata) = 0
                By_Kin(genmKinCol.Kogitte) = 0
                By_Kin(genmKinCol.Koufuri) = 0
                By_Kin(genmKinCol.Sonota) = 0

                For k = 0 To dt.Rows.Count - 1
                    ' The amount columns are read by their SubMakeSql aliases; renaming an alias
                    ' there must be mirrored here.
                    By_Kin(genmKinCol.All) += CDec(dt.Rows(k)("KAISYU_KIN"))
                    By_Kin(genmKinCol.Furikomi) += CDec(dt.Rows(k)("FURIKOMI"))
                    By_Kin(genmKinCol.Genkin) += CDec(dt.Rows(k)("GENKIN"))
                    By_Kin(genmKinCol.Tegata) += CDec(dt.Rows(k)("TEGATA"))
                    By_Kin(genmKinCol.Kogitte) += CDec(dt.Rows(k)("KOGITTE"))
                    By_Kin(genmKinCol.Koufuri) += CDec(dt.Rows(k)("KOUFURI"))
                    By_Kin(genmKinCol.Sonota) += CDec(dt.Rows(k)("SONOTA"))

                    ' Date columns are rewritten in place through Com06_99toDD and Com06_DayFmt.
                    ' The '' that SubMakeSql puts in the unused date column also passes through
                    ' these calls.
                    dt.Rows(k)("KAISYU_YMD1") = Com06_DayFmt(Com06_99toDD(CStr(dt.Rows(k)("KAISYU_YMD1"))))
                    dt.Rows(k)("KAISYU_YMD2") = Com06_DayFmt(Com06_99toDD(CStr(dt.Rows(k)("KAISYU_YMD2"))))
                    dt.Rows(k)("SIME_YMD") = Com06_DayFmt(Com06_99toDD(CStr(dt.Rows(k)("SIME_YMD"))))

                Next k

                ' An empty table gets no subtotal row; the block below then removes it for the
                ' ungrouped layouts.
                If dt.Rows.Count <> 0 Then
                    ' Values are positional and follow the SELECT order: GRP_CD, GRP_RM,
                    ' KAISYU_YMD1, SEQSK_CD, SEQSK_NM, KAISYU_YMD2, the seven amounts, then
                    ' SIME_YMD. The label therefore lands in SEQSK_CD, and reordering the SELECT
                    ' would misplace every value in this row.
                    dt.Rows.Add(Convert.ToString(dt.Rows(0)("GRP_CD")), Convert.ToString(dt.Rows(0)("GRP_RM")), "", "＊" & dt.TableName & "計＊", "", "", By_Kin(genmKinCol.All), By_Kin(genmKinCol.Furikomi) _
                                    , By_Kin(genmKinCol.Genkin), By_Kin(genmKinCol.Tegata), By_Kin(genmKinCol.Kogitte), By_Kin(genmKinCol.Koufuri), By_Kin(genmKinCol.Sonota), "")
                End If
            Next j

            ' Ungrouped layouts have a single table, so its subtotal doubles as the grand total.
            ' Only the SEQSK_NM of that last row gets the gstrKaiRyk label.
            If (m_Joken.Tyohyo = TyohyoSyu.YoteiYmd_SeqskCd _
                 Or m_Joken.Tyohyo = TyohyoSyu.SeqskCd_YoteiYmd _
                 Or m_Joken.Tyohyo = TyohyoSyu.YoteiYmd_SeqskKm _
                 Or m_Joken.Tyohyo = TyohyoSyu.SeqskKm_YoteiYmd) Then
                'Table(0)の
                If PO_ds.Tables(0).Rows.Count = 0 Then
                    ' With no rows, the empty table is dropped, so the data set ends up with no
                    ' tables.
                    PO_ds.Tables.RemoveAt(0)
                Else
                    PO_ds.Tables(0).Rows(PO_ds.Tables(0).Rows.Count - 1).Item("SEQSK_NM") = "＊" & FK01.gstrKaiRyk & "計＊"
                End If
            Else
                ' The grand total for the rep layouts is built from each table's last row, which
                ' is the subtotal added above, not from the detail rows.
                By_Kin(genmKinCol.All) = 0
                By_Kin(genmKinCol.Furikomi) = 0
                By_Kin(genmKinCol.Genkin) = 0
                By_Kin(genmKinCol.Tegata) = 0
                By_Kin(genmKinCol.Kogitte) = 0
                By_Kin(genmKinCol.Koufuri) = 0
                By_Kin(genmKinCol.Sonota) = 0

                For j = 0 To PO_ds.Tables.Count - 1
                    dt = PO_ds.Tables(j)
                    If dt.Rows.Count = 0 Then
                        PO_ds.Tables.RemoveAt(j)
                    Else
                        ' Example: two reps with subtotals of 100 and 250 give 350 in the grand
                        ' total row.
                        By_Kin(genmKinCol.All) += CDec(dt.Rows(dt.Rows.Count - 1)("KAISYU_KIN"))
                        By_Kin(genmKinCol.Furikomi) += CDec(dt.Rows(dt.Rows.Count - 1)("FURIKOMI"))
                        By_Kin(genmKinCol.Genkin) += CDec(dt.Rows(dt.Rows.Count - 1)("GENKIN"))
                        By_Kin(genmKinCol.Tegata) += CDec(dt.Rows(dt.Rows.Count - 1)("TEGATA"))
                        By_Kin(genmKinCol.Kogitte) += CDec(dt.Rows(dt.Rows.Count - 1)("KOGITTE"))
                        By_Kin(genmKinCol.Koufuri) += CDec(dt.Rows(dt.Rows.Count - 1)("KOUFURI"))
                        By_Kin(genmKinCol.Sonota) += CDec(dt.Rows(dt.Rows.Count - 1)("SONOTA"))
                    End If
                    ' The grand total row goes only at the end of the last table, after that rep's
                    ' subtotal, and carries that table's GRP_CD and GRP_RM.
                    If j = PO_ds.Tables.Count - 1 Then
                        dt.Rows.Add(Convert.ToString(dt.Rows(0)("GRP_CD")), Convert.ToString(dt.Rows(0)("GRP_RM")), "", "＊" & FK01.gstrKaiRyk & "計＊", "", "", By_Kin(genmKinCol.All), By_Kin(genmKinCol.Furikomi) _
                                    , By_Kin(genmKinCol.Genkin), By_Kin(genmKinCol.Tegata), By_Kin(genmKinCol.Kogitte), By_Kin(genmKinCol.Koufuri), By_Kin(genmKinCol.Sonota), "")
                    End If
                Next j
            End If

            ''正常終了
            L_Ret = 0

' GoTo jumps to this label inside the Try, so an early exit skips L_Ret = 0 and returns -255 with
' PO_ErrMsg set.
GetData_END:
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 of a trace built here is GetData itself, so the message names this module
            ' and method.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return L_Ret
    End Function

    ''' <summary>
    ''' 回収予定表取得SQL文作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>SQL文</returns>
    Public Function SubMakeSql(ByRef PO_ErrMsg As String) As String
        ' Builds the statement in clause order: the layout's columns, the amount columns, FROM and
        ' joins, WHERE from SubMakeJokenSql, then the layout's GROUP BY and ORDER BY. Every string
        ' value it inlines goes through SqlQuote.
        Dim L_sSQL As New StringBuilder(512)
        Dim L_SeqskCd As String = ""

        '請求先コード
        '「回収予定表発行」と「事業所合計」同じ取得SQLにする
        L_SeqskCd = "TK.SEQSK_CD"

        L_sSQL.Length = 0

        L_sSQL.AppendLine("SELECT ")
        ' Each case emits the same six aliases in the same order, which GetData's positional rows
        ' depend on. The collection date goes in KAISYU_YMD1 when the date leads the sort, and in
        ' KAISYU_YMD2 when the customer leads, with '' in the other.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.YoteiYmd_SeqskCd '予定日・請求先コード順
                L_sSQL.AppendLine(" '' AS GRP_CD, ")
                L_sSQL.AppendLine(" '' AS GRP_RM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" " & L_SeqskCd & " AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.SeqskCd_YoteiYmd '請求先コード・予定日順
                L_sSQL.AppendLine(" '' AS GRP_CD, ")
                L_sSQL.AppendLine(" '' AS GRP_RM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" " & L_SeqskCd & " AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskCd '営業担当者・予定日・請求先コード順
                ' Rep layouts fill GRP_CD and GRP_RM; the other layouts leave them as ''.
                L_sSQL.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                L_sSQL.AppendLine(" TN.TAN_RM AS GRP_RM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" " & L_SeqskCd & " AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_SeqskCd_YoteiYmd '営業担当者・請求先コード・予定日順
                L_sSQL.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                L_sSQL.AppendLine(" TN.TAN_RM AS GRP_RM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" " & L_SeqskCd & " AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")

            Case TyohyoSyu.YoteiYmd_SeqskKm '予定日・請求先カナ順
                L_sSQL.AppendLine(" '' AS GRP_CD, ")
                L_sSQL.AppendLine(" '' AS GRP_RM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" TK.TOKSK_KM AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.SeqskKm_YoteiYmd '請求先カナ・予定日順
                L_sSQL.AppendLine(" '' AS GRP_CD, ")
                L_sSQL.AppendLine(" '' AS GRP_RM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" TK.TOKSK_KM AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskKm '営業担当者・予定日・請求先カナ順
                L_sSQL.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                L_sSQL.AppendLine(" TN.TAN_RM AS GRP_RM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" TK.TOKSK_KM AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD2, ")
            Case TyohyoSyu.EigTanto_SeqskKm_YoteiYmd '営業担当者・請求先カナ・予定日順
                L_sSQL.AppendLine(" TK.EIG_TNT_CD AS GRP_CD, ")
                L_sSQL.AppendLine(" TN.TAN_RM AS GRP_RM, ")
                L_sSQL.AppendLine(" '' AS KAISYU_YMD1, ")
                L_sSQL.AppendLine(" TK.TOKSK_KM AS SEQSK_CD, ")
                L_sSQL.AppendLine(" TK.TOKSK_RM AS SEQSK_NM, ")
                L_sSQL.AppendLine(" YOT.KAISYU_YMD AS KAISYU_YMD2, ")
        End Select
        ' The KAISYU_KIN total, then its split by KAISYU_SYU_FL. Each split column sums only rows
        ' whose flag matches, so a row's amount goes into at most one split column.
        L_sSQL.AppendLine(" SUM(YOT.KAISYU_KIN) AS KAISYU_KIN, ")
        L_sSQL.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & FKDef.genmKaisyuSyuFl.Furikomi & " THEN YOT.KAISYU_KIN ELSE 0 END) AS FURIKOMI, ")
        L_sSQL.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & FKDef.genmKaisyuSyuFl.Genkin & " THEN YOT.KAISYU_KIN ELSE 0 END) AS GENKIN, ")
        ' The literal flags 3, 4 and 5 feed TEGATA, KOGITTE and KOUFURI, while FURIKOMI and GENKIN
        ' use FKDef values.
        L_sSQL.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 3 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS TEGATA, ")
        L_sSQL.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 4 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOGITTE, ")
        L_sSQL.AppendLine(" SUM( CASE YOT.KAISYU_SYU_FL WHEN " & 5 & " THEN YOT.KAISYU_KIN ELSE 0 END) AS KOUFURI, ")
        ' Flags below 1 or above 5 fall into SONOTA.
        L_sSQL.AppendLine(" SUM( CASE " & _
            " WHEN YOT.KAISYU_SYU_FL < " & 1 & " THEN YOT.KAISYU_KIN" & _
            " WHEN YOT.KAISYU_SYU_FL > " & 5 & " THEN YOT.KAISYU_KIN" & _
            " ELSE 0 END) AS SONOTA, ")
        ' SIME_YMD is grouped too, so one customer with two close dates on the same collection
        ' date yields two rows.
        L_sSQL.AppendLine(" YOT.SIME_YMD AS SIME_YMD ")

        L_sSQL.AppendLine("FROM ")
        L_sSQL.AppendLine(" R13_KAISYU_YOTEI AS YOT ")

        L_sSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        ' The inner join keeps only schedule rows whose customer exists in the master for the
        ' logged-in company.
        L_sSQL.AppendLine(" TK.TOKSK_CD = YOT.SEQSK_CD AND TK.KAISYA_CD = '" & SqlQuote(FK01.gstrKaiCd) & "' ")
        ' The LEFT JOIN keeps customers with no matching rep; their GRP_RM comes back null.
        L_sSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        L_sSQL.AppendLine(" TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = TK.KAISYA_CD ")

        L_sSQL.AppendLine("WHERE ")
        '抽出条件Sql文
        SubMakeJokenSql(PO_ErrMsg)
        L_sSQL.Append(m_JokenSql)

        ' Closes the chain of AND-terminated fragments, and is the whole WHERE clause when no
        ' filter is set. With only YoteiYmdFr set the clause reads KAISYU_YMD >= '…' AND
        ' YOT.KAISYA_CD = '…'.
        L_sSQL.AppendLine(" YOT.KAISYA_CD = '" & SqlQuote(FK01.gstrKaiCd) & "' ")

        Select Case (m_Joken.Tyohyo)
            Case TyohyoSyu.YoteiYmd_SeqskCd '予定日・請求先コード順
                ' GROUP BY lists every non-aggregated SELECT column; a column added to a case
                ' above must be added here too.
                L_sSQL.AppendLine("GROUP BY YOT.KAISYU_YMD, " & L_SeqskCd & ", TK.TOKSK_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY YOT.KAISYU_YMD, " & L_SeqskCd & " ")
            Case TyohyoSyu.SeqskCd_YoteiYmd '請求先コード・予定日順
                L_sSQL.AppendLine("GROUP BY " & L_SeqskCd & ", YOT.KAISYU_YMD, TK.TOKSK_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY " & L_SeqskCd & ", YOT.KAISYU_YMD ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskCd '営業担当者・予定日・請求先コード順
                L_sSQL.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, " & L_SeqskCd & ", TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, " & L_SeqskCd & " ")
            Case TyohyoSyu.EigTanto_SeqskCd_YoteiYmd '営業担当者・請求先コード・予定日順
                L_sSQL.AppendLine("GROUP BY TK.EIG_TNT_CD, " & L_SeqskCd & ", YOT.KAISYU_YMD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY TK.EIG_TNT_CD, " & L_SeqskCd & ", YOT.KAISYU_YMD ")

            Case TyohyoSyu.YoteiYmd_SeqskKm '予定日・請求先カナ順
                ' Kana layouts group by both code and kana, so two customers who share a kana stay
                ' on separate rows, while the sort uses the kana only.
                L_sSQL.AppendLine("GROUP BY YOT.KAISYU_YMD, " & L_SeqskCd & ", TK.TOKSK_KM, TK.TOKSK_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY YOT.KAISYU_YMD, TK.TOKSK_KM ")
            Case TyohyoSyu.SeqskKm_YoteiYmd '請求先カナ・予定日順
                L_sSQL.AppendLine("GROUP BY " & L_SeqskCd & ", TK.TOKSK_KM, YOT.KAISYU_YMD, TK.TOKSK_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY TK.TOKSK_KM, YOT.KAISYU_YMD ")
            Case TyohyoSyu.EigTanto_YoteiYmd_SeqskKm '営業担当者・予定日・請求先カナ順
                L_sSQL.AppendLine("GROUP BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, " & L_SeqskCd & ", TK.TOKSK_KM, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY TK.EIG_TNT_CD, YOT.KAISYU_YMD, TK.TOKSK_KM ")
            Case TyohyoSyu.EigTanto_SeqskKm_YoteiYmd '営業担当者・請求先カナ・予定日順
                L_sSQL.AppendLine("GROUP BY TK.EIG_TNT_CD, " & L_SeqskCd & ", TK.TOKSK_KM, YOT.KAISYU_YMD, TK.TOKSK_RM, TN.TAN_RM, YOT.SIME_YMD ")
                L_sSQL.AppendLine("ORDER BY TK.EIG_TNT_CD, TK.TOKSK_KM, YOT.KAISYU_YMD ")

        End Select


        Return L_sSQL.ToString

    End Function

    ''' <summary>
    ''' 抽出条件Sql文
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        'Joken変数のクリア（念のため）
        m_JokenSql.Length = 0

        Dim L_sSQL As New StringBuilder()
        Dim L_Ret As Integer = -255

        With m_Joken
            '予定日　予定日    <--    予定日を持っていない。取消の場合は取消分の取引日で予定日として返す
            If .YoteiYmdFr <> "" Then m_JokenSql.Append(" YOT.KAISYU_YMD >= '" & SqlQuote(Com06_DDto99(.YoteiYmdFr)) & "' AND")
            If .YoteiYmdTo <> "" Then m_JokenSql.Append(" YOT.KAISYU_YMD <= '" & SqlQuote(Com06_DDto99(.YoteiYmdTo)) & "' AND")

            '請求先　請求先コード
            If .SeqskCdFr <> "" Then m_JokenSql.Append(" YOT.SEQSK_CD >= '" & SqlQuote(.SeqskCdFr) & "' AND")
            If .SeqskCdTo <> "" Then m_JokenSql.Append(" YOT.SEQSK_CD <= '" & SqlQuote(.SeqskCdTo) & "' AND")

            '入金グループ区分
            If .NyukinGrpKbn <> "" Then m_JokenSql.Append(" TK.NYUKIN_GRP_KBN = '" & SqlQuote(.NyukinGrpKbn) & "' AND")

            '締め日　締め日
            If .SimeYmdFr <> "" Then m_JokenSql.Append(" YOT.SIME_YMD >= '" & SqlQuote(Com06_DDto99(.SimeYmdFr)) & "' AND")
            If .SimeYmdTo <> "" Then m_JokenSql.Append(" YOT.SIME_YMD <= '" & SqlQuote(Com06_DDto99(.SimeYmdTo)) & "' AND")

            If .TokBnrCd <> "" Then
                m_JokenSql.Append(" TK.TOKSK_BNR_CD = '" & SqlQuote(.TokBnrCd) & "' AND")
            End If

            If .TokTanCd <> "" Then
                m_JokenSql.Append(" TK.EIG_TNT_CD = '" & SqlQuote(.TokTanCd) & "' AND")
            End If

            If .TokskKbn1 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN1 = '" & SqlQuote(.TokskKbn1) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN2 = '" & SqlQuote(.TokskKbn2) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN3 = '" & SqlQuote(.TokskKbn3) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN4 = '" & SqlQuote(.TokskKbn4) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                m_JokenSql.Append(" TK.TOKSK_KBN5 = '" & SqlQuote(.TokskKbn5) & "' AND")
            End If

            If .TokJigyouCd <> "" Then
                m_JokenSql.Append(" TK.JIGYOU_CD = '" & SqlQuote(.TokJigyouCd) & "' AND")
            End If

            If .Jogai_All0 Then
                ' Tests each schedule row before the SUM, not the summed total.
                m_JokenSql.Append(" YOT.KAISYU_KIN <> 0 AND ")
            End If
        End With

        L_Ret = 0

        Return L_Ret

    End Function

    ''' <summary>
    ''' SQL文字列値のシングルクォートをエスケープ
    ''' </summary>
    Private Function SqlQuote(ByVal PI_Value As String) As String
        ' Doubles each single quote so that a value such as ab'c becomes ab''c and stays a single
        ' SQL literal.
        Return Replace(PI_Value, "'", "''")
    End Function

End Module
