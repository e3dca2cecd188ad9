''' <summary>
''' Builds the data for a sales breakdown report. One query per breakdown category, including tax,
''' runs into its own table. The tables are merged on a four-column key into one row per group,
''' closing date, customer and closing type. The merged rows are then copied in key order into an
''' "AllData" table, where closing-date, group and company total rows are inserted between them. The
''' filter in m_Joken shapes every query, m_ColNm maps each category index to its amount column, and
''' the three gokei accumulators carry running sums from one detail row to the next. GetData must
''' run first, because it fills m_ColNm before anything reads it.
''' </summary>
Module MDL_LU53_001
    Private m_dsTmp As DataSet
    ''' <summary>
    ''' Running sums for the closing date now being walked; reset right after its total row and
    ''' spacer row are inserted.
    ''' </summary>
    Private m_keiSime As gokei     'Initialize時に値セット
    ''' <summary>
    ''' Running sums for the current group; fed and totalled only when the report form is not Cd.
    ''' </summary>
    Private m_keiGroup As gokei     'Initialize時に値セット
    ''' <summary>
    ''' Grand total; fed by every detail row and reset only at the start of GetData.
    ''' </summary>
    Private m_keiKaisya As gokei     'Initialize時に値セット

    Public m_JokenSql As New System.Text.StringBuilder()
    ''' <summary>
    ''' Amount column name per UtiwakeItem index, 9 slots (0 to 8). The names serve both as SQL
    ''' aliases and as DataTable column names. Read_UtiwakeKin, gokei.Kasan and the row builders all
    ''' read it, so it must be filled before any of them run.
    ''' </summary>
    Public m_ColNm(CInt(UtiwakeItem.ListEnd) - 1) As String

    '-----------------------------------------------------------------------
    '機能：データ取得処理
    '引数：PO_ds       -  データセット
    '    ：PO_ErrMsg   -  メッセージ郡
    '戻値：0      - 成功
    '    ：0以外  - 失敗
    '-----------------------------------------------------------------------
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'returnCd:0=成功,<0=失敗
        Dim strSQL As New System.Text.StringBuilder()
        ' Stays -255 on every Exit Try or exception path; only the end of the success path, or the
        ' empty-result case, sets 0.
        Dim returnCd As Integer = -255

        Try
            PO_ErrMsg = ""
            '<引数クリア

            If (PO_ds IsNot Nothing) Then
                ' Any dataset passed in is replaced, so tables left from an earlier run never mix
                ' with this one.
                PO_ds.Dispose()
            End If
            PO_ds = New DataSet
            '>

            For intCol As Integer = 0 To CInt(UtiwakeItem.ListEnd) - 1
                ' The tax slot is named Ikkatuzei, matching the alias given to SUM(UB.IKKATUZEI)
                ' in Read_UtiwakeKin.
                Select Case intCol
                    Case CInt(UtiwakeItem.Rental)
                        m_ColNm(intCol) = "Rental"
                    Case CInt(UtiwakeItem.Kihon)
                        m_ColNm(intCol) = "Kihon"
                    Case CInt(UtiwakeItem.Untin)
                        m_ColNm(intCol) = "Untin"
                    Case CInt(UtiwakeItem.Nenryo)
                        m_ColNm(intCol) = "Nenryo"
                    Case CInt(UtiwakeItem.Hanbai)
                        m_ColNm(intCol) = "Hanbai"
                    Case CInt(UtiwakeItem.Seibi)
                        m_ColNm(intCol) = "Seibi"
                    Case CInt(UtiwakeItem.Sonota)
                        m_ColNm(intCol) = "Sonota"
                    Case CInt(UtiwakeItem.W_Rental)
                        m_ColNm(intCol) = "W_Rental"
                    Case CInt(UtiwakeItem.Zei)
                        m_ColNm(intCol) = "Ikkatuzei"
                End Select
            Next

            'DBより内訳金額取得
            If Read_UtiwakeKin(PO_ds, PO_ErrMsg) < 0 Then
                ' Read_UtiwakeKin has already set PO_ErrMsg, so it is passed back unchanged.
                Exit Try
            End If

            ' String comparisons in this table, including key lookups during the merge,
            ' distinguish codes that differ only in letter case.
            PO_ds.Tables("Table_0").CaseSensitive = True

            '追加したテーブルのキーもセット
            Dim pks(3) As DataColumn
            ' The key must be set before merging, so that Merge matches incoming rows by key. A
            ' row from Table_n whose key already exists fills its amount column on the existing
            ' row. A key not yet present is added as a new row, with the other amount columns left
            ' DBNull. Example: a customer with rental and tax but no fuel ends up as one row whose
            ' Nenryo is DBNull.
            With PO_ds.Tables("Table_0")
                pks(0) = .Columns("GROUP_CD")
                pks(1) = .Columns("SIME_YMD")
                pks(2) = .Columns("TOKSK_CD")
                pks(3) = .Columns("SIME_TYPE")
                .PrimaryKey = pks

                'Viewの列結合用データからマージ
                For intTbl As Integer = 1 To CInt(UtiwakeItem.ListEnd) - 1
                    ' Each Table_n brings one amount column that Table_0 lacks, and Merge adds
                    ' that column to Table_0.
                    .Merge(PO_ds.Tables("Table_" & intTbl))
                Next
            End With

            ' No sales in range: the result is success, but no "AllData" table is added, so
            ' callers must check for it.
            If PO_ds.Tables("Table_0").Rows.Count = 0 Then
                returnCd = 0
                Exit Try
            End If

            '合計行追加のため新規テーブル
            Dim dtAllData As DataTable = PO_ds.Tables("Table_0").Clone()
            dtAllData.TableName = "AllData"
            '締日、グループ、得意先でソートしてコピー
            For Each dr As DataRow In PO_ds.Tables("Table_0").Select("", "GROUP_CD ASC, SIME_YMD ASC, TOKSK_CD ASC, SIME_TYPE ASC ")
                dtAllData.ImportRow(dr)
            Next

            ' Initialize also allocates each accumulator's amount array, which Kasan needs.
            m_keiSime.Initialize()
            m_keiGroup.Initialize()
            m_keiKaisya.Initialize()
            Dim intIdx As Integer = 0
            ' Rows are inserted ahead of the current row while walking, so intIdx is moved past
            ' them and Rows.Count is re-read on each pass. Example, Cd form with rows A and B on
            ' one date and C on the next: at C (index 2), the date total goes in at 2 and the
            ' spacer at 3. C is then at 4, so intIdx becomes 4, and after summing, 5.
            Do While intIdx < dtAllData.Rows.Count
                Dim drTarget As DataRow = dtAllData.Rows(intIdx)           '今回データ
                Dim drTmp As DataRow = Nothing                             '前回データ
                If intIdx <> 0 Then
                    ' Insertions always land before the current row, so the row just above the
                    ' current one is still the previous detail row.
                    drTmp = dtAllData.Rows(intIdx - 1)
                End If

                If intIdx <> 0 Then
                    '一覧表か否か
                    If m_Joken.Tyohyo = TyohyoSyu.Cd Then
                        '一覧表は締日 
                        If CStr(drTarget("SIME_YMD")).Trim <> CStr(drTmp("SIME_YMD")).Trim Then
                            ' The total is inserted at the current row's position, after the
                            ' previous date's rows. It is built before drTarget is summed, so
                            ' m_keiSime still holds only the previous date's sums and keys.
                            If FncAddGokeiRow(enmGroupType.Sime, intIdx, dtAllData, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            intIdx = intIdx + 1
                            ' The spacer also takes its keys from m_keiSime, so it must be added
                            ' before the reset.
                            If FncAddEmptyRow(intIdx, dtAllData, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            intIdx = intIdx + 1
                            m_keiSime.Initialize()
                        End If
                    Else
                        '一覧表以外はグループ、（又はグループ内）締日変更時
                        If CStr(drTarget("GROUP_CD")).Trim <> CStr(drTmp("GROUP_CD")).Trim OrElse _
                           CStr(drTarget("SIME_YMD")).Trim <> CStr(drTmp("SIME_YMD")).Trim Then
                            ' In the other forms a group change also closes the date, because the
                            ' same closing date can recur in the next group.
                            If FncAddGokeiRow(enmGroupType.Sime, intIdx, dtAllData, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            intIdx = intIdx + 1
                            If FncAddEmptyRow(intIdx, dtAllData, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            intIdx = intIdx + 1
                            m_keiSime.Initialize()
                        End If
                    End If
                End If

                ' Summed only after any reset, so the new date's total starts with this row.
                m_keiSime.Kasan(drTarget)
                If m_Joken.Tyohyo <> TyohyoSyu.Cd Then
                    If intIdx <> 0 Then
                        'グループ変更時
                        If CStr(drTarget("GROUP_CD")).Trim <> CStr(drTmp("GROUP_CD")).Trim Then
                            ' On a group change the branch above has just added a date total and a
                            ' spacer, so the row above is that spacer. It is replaced by the group
                            ' total, giving: detail rows, date total, group total, next detail.
                            ' The "_Empty" check finds the spacer by its marker.
                            If CStr(dtAllData.Rows(intIdx - 1)("SIME_YMD")).IndexOf("_Empty") >= 0 Then
                                'すでに入っている空行は締日合計行になっている為削除
                                '新しい合計行追加
                                dtAllData.Rows.RemoveAt(intIdx - 1)
                                intIdx = intIdx - 1
                            End If
                            ' m_keiGroup has not yet been fed drTarget, so this total covers only
                            ' the group that just ended.
                            If FncAddGokeiRow(enmGroupType.Group, intIdx, dtAllData, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            intIdx = intIdx + 1
                            m_keiGroup.Initialize()
                        End If
                    End If
                    m_keiGroup.Kasan(drTarget)
                End If
                m_keiKaisya.Kasan(drTarget)
                intIdx = intIdx + 1
            Loop

            '最後の合計行追加
            '締日、グループの合計
            intIdx = dtAllData.Rows.Count - 1   '最終行を選択
            ' After the loop the last date, group and company totals are still open. Inserting at
            ' Rows.Count appends them in that order.
            If FncAddGokeiRow(enmGroupType.Sime, intIdx + 1, dtAllData, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            If m_Joken.Tyohyo <> TyohyoSyu.Cd Then
                intIdx = dtAllData.Rows.Count - 1   '最終行を選択
                If FncAddGokeiRow(enmGroupType.Group, intIdx + 1, dtAllData, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
            End If
            '会社総合計
            If FncAddGokeiRow(enmGroupType.Kaisya, dtAllData.Rows.Count, dtAllData, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '新しい内容をテーブルにセット
            PO_ds.Tables.Add(dtAllData)

            returnCd = 0
        Catch ex As Exception
            Dim tmpSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message carries the exception text and the method name; returnCd stays -255.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & tmpSt.GetMethod.ReflectedType.ToString & ControlChars.CrLf & tmpSt.GetMethod.Name
        End Try
        Return returnCd
    End Function

    '-----------------------------------------------------------------------
    '機能：取得内訳金額SQL実行処理
    '引数：PO_ds       -  データセット
    '    ：PO_ErrMsg   -  メッセージ郡
    '戻値：0      - 成功
    '    ：0以外  - 失敗
    '-----------------------------------------------------------------------
    Public Function Read_UtiwakeKin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'returnCd:0=成功,<0=失敗
        Dim strSQL As New System.Text.StringBuilder()
        ' One query runs per category index, from 0 up to ListEnd - 1. The first failure stops the
        ' loop, and tables already filled stay in PO_ds.
        Dim returnCd As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim intIdx As Integer = 0
            Do While intIdx < CInt(UtiwakeItem.ListEnd)

                strSQL.Length = 0
                strSQL.AppendLine("SELECT ")
                strSQL.AppendLine(" UH.SIME_TYPE AS SIME_TYPE,")
                ' 0 marks detail rows; FncAddGokeiRow writes 1 to 3 for total rows.
                strSQL.AppendLine(" 0 AS GOKEI_ROW_FL,")

                ' The Jigyo and Tanto forms group by office or by sales contact; any other form
                ' gives every row the constant '' as its group.
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Jigyo
                        strSQL.AppendLine(" TK.JIGYOU_CD AS GROUP_CD,")
                        strSQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS GROUP_RM,")
                    Case TyohyoSyu.Tanto
                        strSQL.AppendLine(" TK.EIG_TNT_CD AS GROUP_CD,")
                        strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS GROUP_RM,")
                    Case Else
                        strSQL.AppendLine(" '' AS GROUP_CD,")
                        strSQL.AppendLine(" '' AS GROUP_RM,")
                End Select

                ' Rows with the Tudo closing type get the period followed by "99" as their date.
                ' They are gathered under one pseudo date that sorts after the period's real days.
                ' The GROUP BY repeats this same expression so those rows sum together, and their
                ' customer name gets a suffix.
                strSQL.AppendLine(" (CASE WHEN  UH.SIME_TYPE = " & CInt(FKDef.genmSimeType.Tudo) & " THEN '" & SqlStr(m_Joken.KikanYm) & "99' " & _
                                  " ELSE UH.SIME_YMD END ) AS SIME_YMD,")
                strSQL.AppendLine(" UH.TOKSK_CD,")
                strSQL.AppendLine(" (CASE WHEN  UH.SIME_TYPE = " & CInt(FKDef.genmSimeType.Tudo) & " THEN (IsNull(TK.TOKSK_RM, '') + '(都度)') " & _
                                      " ELSE IsNull(TK.TOKSK_RM, '') END ) AS TOKSK_RM,")
                ' Alias and column name come from m_ColNm, so the merged table has one column per
                ' category.
                If intIdx <> CInt(UtiwakeItem.Zei) Then
                    strSQL.AppendLine(" SUM(UB.ZEIOFF) AS " & m_ColNm(intIdx) & " ")
                Else
                    strSQL.AppendLine(" SUM(UB.IKKATUZEI) AS " & m_ColNm(intIdx) & " ")
                End If

                strSQL.AppendLine("FROM ")
                strSQL.AppendLine(" D11_URI_HD AS UH ")
                strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON  ")
                ' Every join is limited to the logged-in company code.
                strSQL.AppendLine("  UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & gstrKaiCd & "'")
                strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON  ")
                strSQL.AppendLine("  TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
                strSQL.AppendLine(" INNER JOIN M29_TANTO AS TN ON  ")
                strSQL.AppendLine("  TN.TAN_CD = TK.EIG_TNT_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "'")
                strSQL.AppendLine(" INNER JOIN M20_JIGYOUSYO AS JG ON  ")
                strSQL.AppendLine("  JG.JIGYOU_CD = TK.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "'")
                strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  ")
                strSQL.AppendLine("  HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "'")
                strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON  ")
                strSQL.AppendLine("  HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "'")

                strSQL.AppendLine("WHERE ")
                strSQL.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Keijo) & " AND ")
                '品種内訳コード絞込み
                Select Case intIdx
                    Case CInt(UtiwakeItem.Rental)
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Rental) & " AND ")
                        strSQL.AppendLine(" HN.JISYA_TASYA_FL = " & CInt(FKDef.genmJisyaTasyaFl.Jisya) & " AND ")
                    Case CInt(UtiwakeItem.Kihon)
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Kihon) & " AND ")
                        strSQL.AppendLine(" HN.JISYA_TASYA_FL = " & CInt(FKDef.genmJisyaTasyaFl.Jisya) & " AND ")
                    Case CInt(UtiwakeItem.Untin)          '運賃･雑運賃
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Untin) & " AND ")
                    Case CInt(UtiwakeItem.Seibi)          '整備費
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Seibi) & " AND ")
                    Case CInt(UtiwakeItem.Nenryo)         '燃料費
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Nenryo) & " AND ")
                    Case CInt(UtiwakeItem.Hanbai)         '販売費
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Hanbai) & " AND ")
                    Case CInt(UtiwakeItem.Sonota)         'その他
                        strSQL.AppendLine(" NOT HNS.HIN_SYU_UTIWAKE_FL IN (")
                        strSQL.AppendLine(CInt(FKDef.genmHinUtiFl.Rental) & ",")
                        strSQL.AppendLine(CInt(FKDef.genmHinUtiFl.Untin) & ",")
                        strSQL.AppendLine(CInt(FKDef.genmHinUtiFl.Seibi) & ",")
                        strSQL.AppendLine(CInt(FKDef.genmHinUtiFl.Nenryo) & ",")
                        strSQL.AppendLine(CInt(FKDef.genmHinUtiFl.Hanbai) & ",")
                        strSQL.AppendLine(CInt(FKDef.genmHinUtiFl.Kihon) & ") AND")
                    Case CInt(UtiwakeItem.W_Rental)       'WRental
                        strSQL.AppendLine(" (HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Rental) & " OR ")
                        strSQL.AppendLine(" HNS.HIN_SYU_UTIWAKE_FL = " & CInt(FKDef.genmHinUtiFl.Kihon) & ") AND ")
                        strSQL.AppendLine(" HN.JISYA_TASYA_FL = " & CInt(FKDef.genmJisyaTasyaFl.Tasya) & " AND ")
                End Select

                '年月、その他条件指定
                strSQL.AppendLine(" UH.SIME_YMD >= '" & SqlStr(m_Joken.KikanYm) & "01' AND ")
                ' The range from "01" to "99" after the period covers every two-digit day string
                ' in it, including the "99" pseudo date.
                strSQL.AppendLine(" UH.SIME_YMD <= '" & SqlStr(m_Joken.KikanYm) & "99' AND ")
                ' A blank filter adds no condition. Every fragment ends in AND, and the chain is
                ' closed by the company condition below, so a new filter must go before that
                ' condition and end with AND.
                If m_Joken.TokJigyouCd.Trim() <> "" Then
                    strSQL.AppendLine(" TK.JIGYOU_CD = '" & SqlStr(m_Joken.TokJigyouCd) & "' AND ")
                End If
                If m_Joken.TokTanCd.Trim() <> "" Then
                    strSQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.TokTanCd) & "' AND ")
                End If
                If m_Joken.TokskCdFr.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_CD >= '" & SqlStr(m_Joken.TokskCdFr) & "' AND ")
                End If
                If m_Joken.TokskCdTo.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_CD <= '" & SqlStr(m_Joken.TokskCdTo) & "' AND ")
                End If
                If m_Joken.TokskBnrCd.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_BNR_CD = '" & SqlStr(m_Joken.TokskBnrCd) & "' AND ")
                End If
                If m_Joken.TokskKbn1.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & SqlStr(m_Joken.TokskKbn1) & "' AND ")
                End If
                If m_Joken.TokskKbn2.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & SqlStr(m_Joken.TokskKbn2) & "' AND ")
                End If
                If m_Joken.TokskKbn3.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & SqlStr(m_Joken.TokskKbn3) & "' AND ")
                End If
                If m_Joken.TokskKbn4.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & SqlStr(m_Joken.TokskKbn4) & "' AND ")
                End If
                If m_Joken.TokskKbn5.Trim() <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & SqlStr(m_Joken.TokskKbn5) & "' AND ")
                End If
                strSQL.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "'")
                ' The GROUP BY must list the SELECT's non-aggregate expressions; the Cd form's ''
                ' constants need no entry.
                strSQL.AppendLine("GROUP BY ")
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Jigyo
                        strSQL.AppendLine(" TK.JIGYOU_CD, IsNull(JG.JIGYOU_RM, ''), ")
                    Case TyohyoSyu.Tanto
                        strSQL.AppendLine(" TK.EIG_TNT_CD, IsNull(TN.TAN_RM, ''), ")
                End Select
                ' Append rather than AppendLine here is harmless, because the next fragment starts
                ' with a space.
                strSQL.Append(" (CASE WHEN  UH.SIME_TYPE = " & CInt(FKDef.genmSimeType.Tudo) & " THEN '" & SqlStr(m_Joken.KikanYm) & "99' " & _
                               " ELSE UH.SIME_YMD END ),")
                strSQL.AppendLine(" UH.TOKSK_CD, IsNull(TK.TOKSK_RM, ''), UH.SIME_TYPE ")
                strSQL.AppendLine("ORDER BY ")
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Jigyo
                        strSQL.AppendLine(" TK.JIGYOU_CD, ")
                    Case TyohyoSyu.Tanto
                        strSQL.AppendLine(" TK.EIG_TNT_CD, ")
                End Select
                ' GetData re-sorts the merged rows, so this order matters only within each
                ' Table_n.
                strSQL.AppendLine(" SIME_YMD, TOKSK_CD ")
                ' A negative result is treated as failure; the index in the message tells which
                ' category query failed.
                If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Table_" & intIdx) < 0 Then
                    PO_ErrMsg = "内訳データの取得に失敗しました(" & intIdx.ToString() & ")"
                    Exit Try
                End If
                intIdx = intIdx + 1
            Loop
            returnCd = 0
        Catch ex As Exception
            Dim tmpSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & tmpSt.GetMethod.ReflectedType.ToString & ControlChars.CrLf & tmpSt.GetMethod.Name
        End Try
        Return returnCd
    End Function

    '-----------------------------------------------------------------------
    '機能：SQL文字列リテラル用エスケープ
    '引数：PI_Str  -   対象文字列
    '戻値：エスケープ後の文字列
    '-----------------------------------------------------------------------
    Private Function SqlStr(ByVal PI_Str As String) As String
        ' Doubles each single quote so the value stays inside its '...' literal, e.g. a'b becomes
        ' a''b.
        Return Replace(PI_Str, "'", "''")
    End Function

    '-----------------------------------------------------------------------
    '機能：合計行追加
    '引数：PI_IsKeiType  -   1:締日小計、2:グループ小計、3:会社小計
    '    ：PI_InsertIdx  -   挿入位置
    '    ：PO_dt         -   データテーブル（Key変更）
    '    ：PO_ErrMsg     -   メッセージ郡
    '戻値：0      - 成功
    '    ：0以外  - 失敗
    '-----------------------------------------------------------------------
    Private Function FncAddGokeiRow(ByVal PI_IsKeiType As enmGroupType, _
                                    ByVal PI_InsertIdx As Integer, _
                                    ByRef PO_dt As DataTable, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Builds one total row from the chosen accumulator and inserts it at PI_InsertIdx; an
        ' index equal to Rows.Count appends it.
        Dim returnCd As Integer = -255

        Try

            Dim drDest As DataRow = PO_dt.NewRow()
            Select Case PI_IsKeiType
                Case enmGroupType.Kaisya            '会社計

                    With m_keiKaisya
                        drDest("GOKEI_ROW_FL") = 3      '1:締日合計、2:グループ合計、3:会社総合計
                        drDest("GROUP_CD") = ""
                        drDest("GROUP_RM") = ""
                        drDest("SIME_YMD") = ""
                        ' The full-width space keeps this row's key apart from a group-total row
                        ' with an empty group code, which has "" here.
                        drDest("TOKSK_CD") = "　"
                        drDest("TOKSK_RM") = "＊　" & gstrKaiRyk & "計　＊"
                        drDest("SIME_TYPE") = 0

                        ' The range 0 to Zei covers the same 9 slots as ListEnd - 1.
                        For intIdx As Integer = 0 To CInt(UtiwakeItem.Zei)
                            drDest(m_ColNm(intIdx)) = .UtiwakeKin(intIdx)
                        Next
                    End With

                Case enmGroupType.Group             'グループ計

                    With m_keiGroup
                        drDest("GOKEI_ROW_FL") = 2      '1:締日合計、2:グループ合計、3:会社総合計
                        ' The keys are those of the last row summed into m_keiGroup, i.e. the
                        ' group just closed.
                        drDest("GROUP_CD") = .GROUP_CD
                        drDest("GROUP_RM") = .GROUP_RM
                        drDest("SIME_YMD") = ""
                        drDest("TOKSK_CD") = ""
                        drDest("TOKSK_RM") = "＊　" & .GROUP_RM & "計　＊"
                        drDest("SIME_TYPE") = 0

                        For intIdx As Integer = 0 To CInt(UtiwakeItem.Zei)
                            drDest(m_ColNm(intIdx)) = .UtiwakeKin(intIdx)
                        Next
                    End With

                Case enmGroupType.Sime           '締日計

                    With m_keiSime
                        drDest("GOKEI_ROW_FL") = 1        '1:締日合計、2:グループ合計、3:会社総合計
                        drDest("GROUP_CD") = .GROUP_CD
                        drDest("GROUP_RM") = .GROUP_RM
                        ' The key is the group and date with an empty customer code, which no
                        ' detail row has.
                        drDest("SIME_YMD") = .SIME_YMD
                        drDest("TOKSK_CD") = ""
                        ' The label is built from the closing date through the Com06 helpers, with
                        ' the first five characters dropped.
                        drDest("TOKSK_RM") = "＊　" & Com06.Com06_DayFmt(Com06.Com06_99toDD(.SIME_YMD)).Substring(5) & _
                                            " 締 計　＊"
                        drDest("SIME_TYPE") = 0     'NOT NULLのため設定

                        For intIdx As Integer = 0 To CInt(UtiwakeItem.Zei)
                            drDest(m_ColNm(intIdx)) = .UtiwakeKin(intIdx)
                        Next
                    End With
            End Select
            ' The row is inserted, not appended, so GetData can place it between detail rows.
            PO_dt.Rows.InsertAt(drDest, PI_InsertIdx)

            returnCd = 0
        Catch ex As Exception
            Dim tmpSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & tmpSt.GetMethod.ReflectedType.ToString & ControlChars.CrLf & tmpSt.GetMethod.Name

        End Try

        Return returnCd
    End Function

    '-----------------------------------------------------------------------
    '機能：空行追加
    '引数：PI_InsertIdx  -   挿入位置
    '    ：PO_dt         -   データテーブル（Key変更）
    '戻値：0      - 成功
    '    ：0以外  - 失敗
    '-----------------------------------------------------------------------
    Private Function FncAddEmptyRow(ByVal PI_InsertIdx As Integer, _
                                    ByRef PO_dt As DataTable, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Spacer row placed after each closing-date total. Its flag is 0, the same as detail rows,
        ' and all its amounts are zero.
        Dim returnCd As Integer = -255

        Try

            Dim drDest As DataRow = PO_dt.NewRow()
            With m_keiSime
                drDest("GOKEI_ROW_FL") = 0      '0:明細、1:締日合計、2:グループ合計、3:会社総合計
                drDest("GROUP_CD") = .GROUP_CD
                drDest("GROUP_RM") = .GROUP_RM
                ' The "_Empty" suffix gives the spacer a key distinct from the date total just
                ' above it, which shares its group and date. GetData also looks for this marker to
                ' replace the spacer with a group total.
                drDest("SIME_YMD") = .SIME_YMD & "_Empty"
                drDest("TOKSK_CD") = ""
                drDest("TOKSK_RM") = ""
                drDest("SIME_TYPE") = 0

                For intIdx As Integer = 0 To CInt(UtiwakeItem.Zei)
                    drDest(m_ColNm(intIdx)) = 0
                Next
            End With
            PO_dt.Rows.InsertAt(drDest, PI_InsertIdx)

            returnCd = 0
        Catch ex As Exception
            Dim tmpSt As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & tmpSt.GetMethod.ReflectedType.ToString & ControlChars.CrLf & tmpSt.GetMethod.Name

        End Try

        Return returnCd
    End Function


    ''' <summary>
    ''' Report form and filters, read through m_Joken by the queries and by GetData's break logic; a
    ''' blank string means no filter.
    ''' </summary>
    Public Structure Joken
        Dim Tyohyo As TyohyoSyu             '帳票種類
        Dim KikanYm As String               '対象期間
        Dim TokJigyouCd As String           '得意先.事業所コード(帳票種別=1の場合は部課も含む)
        Dim TokTanCd As String              '得意先.担当者コード
        Dim TokskCdFr As String             '得意先コード開始
        Dim TokskCdTo As String             '得意先コード終了
        Dim TokskBnrCd As String            '得意先．分類コード
        Dim TokskKbn1 As String             '得意先Ｍ．区分1
        Dim TokskKbn2 As String             '得意先Ｍ．区分2
        Dim TokskKbn3 As String             '得意先Ｍ．区分3
        Dim TokskKbn4 As String             '得意先Ｍ．区分4
        Dim TokskKbn5 As String             '得意先Ｍ．区分5

        '-----------------------------------------------------------------------
        '機能：構造体初期化処理
        '引数：なし
        '戻値：なし
        '-----------------------------------------------------------------------
        Public Sub Initialize()
            ' The default form is Cd. Only the office filter may start filled, with the login
            ' office when the start-up setting asks for it.
            Tyohyo = TyohyoSyu.Cd
            KikanYm = ""
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If
            TokTanCd = ""
            TokskCdFr = ""
            TokskCdTo = ""
            TokskBnrCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Running-total accumulator. The keys are copied from the last row summed, and the amounts are
    ''' kept per category index.
    ''' </summary>
    Private Structure gokei
        Dim GROUP_CD As String
        Dim GROUP_RM As String
        Dim SIME_YMD As String
        Dim UtiwakeKin() As Decimal

        '-----------------------------------------------------------------------
        '機能：初期化
        '引数：なし
        '-----------------------------------------------------------------------
        Public Sub Initialize()
            GROUP_CD = ""
            GROUP_RM = ""
            SIME_YMD = ""

            ' A fresh structure has no array, so Initialize must run before the first Kasan.
            ReDim UtiwakeKin(CInt(UtiwakeItem.ListEnd) - 1)
            For intIdx As Integer = 0 To UtiwakeKin.Length - 1
                UtiwakeKin(intIdx) = 0
            Next
        End Sub
        '-----------------------------------------------------------------------
        '機能：値加算
        '引数：PI_dr -   加算元DataRow
        '-----------------------------------------------------------------------
        Public Sub Kasan(ByRef PI_dr As DataRow)
            Dim intIdx As Integer
            ' The keys are overwritten on each call and so reflect the last row. This is why
            ' totals are built before the next group's first row is summed.
            GROUP_CD = CStr(PI_dr("GROUP_CD"))
            GROUP_RM = CStr(PI_dr("GROUP_RM"))
            SIME_YMD = CStr(PI_dr("SIME_YMD"))
            For intIdx = 0 To UtiwakeKin.Length - 1
                ' DBNull appears where the merge found no row for a category, and it counts as
                ' zero.
                If Not IsDBNull(PI_dr(m_ColNm(intIdx))) Then
                    UtiwakeKin(intIdx) += CDec(PI_dr(m_ColNm(intIdx)))
                End If
            Next
        End Sub
    End Structure

    ''' <summary>
    ''' Cd breaks only on closing date; Jigyo and Tanto break on group and closing date.
    ''' </summary>
    Public Enum TyohyoSyu As Integer
        Cd = 0      '帳票種類 0:締日別/変動表
        Jigyo = 1   '帳票種類 1:事業所別
        Tanto = 2   '帳票種類 2:担当者別
    End Enum

    ''' <summary>
    ''' One index is shared by m_ColNm, gokei.UtiwakeKin and Table_n. ListEnd is the count, 9. A new
    ''' category needs an entry before ListEnd plus its name in GetData and its filter in
    ''' Read_UtiwakeKin.
    ''' </summary>
    Public Enum UtiwakeItem As Integer
        Rental = 0 'レンタル
        Kihon = 1 '基本料
        Untin = 2 '運賃・雑運賃
        Nenryo = 3 '燃料費
        Hanbai = 4 '販売費
        Seibi = 5 '整備費
        Sonota = 6 'その他
        W_Rental = 7 'W_レンタル
        Zei = 8 '消費税
        ListEnd = 9 'サイズ用（本来の最大値は+1）
    End Enum

    ''' <summary>
    ''' The same values are written to GOKEI_ROW_FL.
    ''' </summary>
    Public Enum enmGroupType As Integer
        Sime = 1           '締日計
        Group = 2           'グループ計　（事業所別、担当者別のみ）
        Kaisya = 3           '会社計
    End Enum


End Module
