''' <summary>
''' Builds the SQL for the 見積 detail, total and export listings from the shared filter state in
''' m_Joken, runs it through gcnnMain, and saves and restores named filter sets as key/value rows in
''' C15_UNYO. GetData, MakeGokeiSQL and GetExportData each put together a FROM clause, the WHERE
''' fragments from MakeJokenSQL and a closing company-code predicate, which those fragments need
''' because each ends in AND. Sort keys 1 to 3 choose the selected and ordered columns through
''' SetSortDef or the Select in MakeGokeiSQL. After the grouped query, SetOtherValue walks its rows
''' to insert subtotal rows and a grand total. SetDefaultJoken, SetUserJoken and MakeCellDef fill
''' m_Joken, SaveUserJoken stores it, and GetData trims that same shared state before querying.
''' </summary>
Module EstimateReport
    ''' <summary>
    ''' 見積明細表の出力対象データを取得します
    ''' </summary>
    ''' <param name="PO_ds">見積データ取得先データセット</param>
    ''' <param name="PO_ErrMsg">>エラーメッセージ</param>
    ''' <returns>0：正常終了、0以外：エラー</returns>
    ''' <remarks>
    ''' データ出力対象を全件取得します
    ''' </remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Builds one SELECT over H and the derived line table B and fills PO_ds through
        ' gcnnMain.ExecuteAdapter. iRtn starts at -255 and becomes 0 only after the query
        ' succeeds, so every early exit and every caught exception reports failure.
        Dim sql As New System.Text.StringBuilder
        Dim iRtn As Integer = -255
        ' SetSortDef always fills this with exactly three entries, one per sort key, so index i -
        ' 1 below lines up with m_Joken.Key(i).
        Dim sortDefList As New List(Of MeisaiSortDef)
        ' Holds the SELECT expressions that follow H.MDATA_NO and H.MIT_NO. Duplicates are
        ' filtered by exact text, so an expression that comes from both a header cell and a sort
        ' key is selected once, but two spellings of the same expression are both added.
        Dim fldList As New List(Of String)
        Try
            PO_ErrMsg = ""

            ' Drops trailing blank header cells from the shared m_Joken before the query, so the
            ' change persists for later callers such as SaveUserJoken. Only entries whose JpnNm is
            ' exactly empty count as blank; MakeCellDef("") yields a full-width space, so those
            ' placeholders stay. Example with LineCount 1 and Hyoji_1 holding A, B, blank, blank:
            ' both blanks are removed and the loop stops at B.
            If MDL_LU03_Main.m_Joken.Hyoji_1.Count > 0 Then
                Dim iDel As Integer = MDL_LU03_Main.m_Joken.Hyoji_1.Count - 1
                ' Do ... Loop While runs the body before testing iDel, which works because the
                ' Count check guarantees iDel starts at 0 or more; the loop stops at the first
                ' non-blank entry counted from the end.
                Do
                    ' In one-row layout only Hyoji_1 is examined, and removing any trailing entry
                    ' also clears all of Hyoji_2.
                    If MDL_LU03_Main.m_Joken.LineCount = 1 Then
                        If MDL_LU03_Main.m_Joken.Hyoji_1(iDel).JpnNm = "" Then
                            '0:を削除
                            MDL_LU03_Main.m_Joken.Hyoji_1.RemoveAt(iDel)
                            MDL_LU03_Main.m_Joken.Hyoji_2.Clear()
                            iDel -= 1
                        Else
                            Exit Do
                        End If
                    Else
                        ' In two-row layout a column is removed only when both rows are blank at
                        ' the same index, which relies on Hyoji_2 having an entry at every index
                        ' Hyoji_1 reaches; the two-row preset keeps both lists the same length by
                        ' alternating its AddHyoji calls.
                        If MDL_LU03_Main.m_Joken.Hyoji_1(iDel).JpnNm = "" And MDL_LU03_Main.m_Joken.Hyoji_2(iDel).JpnNm = "" Then
                            '0:１と２行目を削除
                            MDL_LU03_Main.m_Joken.Hyoji_1.RemoveAt(iDel)
                            MDL_LU03_Main.m_Joken.Hyoji_2.RemoveAt(iDel)
                            iDel -= 1
                        Else
                            Exit Do
                        End If
                    End If
                Loop While iDel >= 0
            End If

            '並べ替え定義を設定
            SetSortDef(sortDefList)

            ' These fixed columns come first because MakeCellDef gives 数量, 金額, 基本料, 原価, 基本料原価 and
            ' 粗利 an empty fieldSQL and relies on the aliases SUR, KIN, KIHON_KIN, GENKA,
            ' KIHON_GENKA and ARARI produced here.
            fldList.Add("B.SUR")
            ' With ZeiKomi set, headers whose TAX_PROC_FL equals DenUti keep the stored KIN, while
            ' all others are rebuilt as the tax-excluded amount plus IKKATUZEI. Without it, both
            ' amount columns are the tax-excluded values.
            If MDL_LU03_Main.m_Joken.ZeiKomi Then
                '税込の場合のSQL
                fldList.Add("CASE H.TAX_PROC_FL WHEN " & FKDef.genmTaxProcFl.DenUti & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
                fldList.Add("CASE H.TAX_PROC_FL WHEN " & FKDef.genmTaxProcFl.DenUti & " THEN B.KIHON_KIN ELSE (B.KIHON_ZEIOFF+B.KIHON_IKKATUZEI) END AS KIHON_KIN")
            Else
                '税抜の場合のSQL
                fldList.Add(" (B.ZEIOFF) AS KIN")
                fldList.Add(" (B.KIHON_ZEIOFF) AS KIHON_KIN")
            End If
            fldList.Add("B.GENKA")
            fldList.Add(" B.KIHON_GENKA")
            ' Gross margin always uses tax-excluded amounts, whatever ZeiKomi says. For a line
            ' with ZEIOFF 1000, GENKA 700, KIHON_ZEIOFF 200 and KIHON_GENKA 50, ARARI is 300 + 150
            ' = 450.
            fldList.Add(" (B.ZEIOFF - B.GENKA)+(B.KIHON_ZEIOFF - B.KIHON_GENKA) AS ARARI")

            '見出し部出力
            For i = 0 To MDL_LU03_Main.m_Joken.Hyoji_1.Count - 1
                ' The value is trimmed before comparison so that leading spaces in a definition do
                ' not defeat the duplicate check. Entries with an empty fieldSQL add nothing.
                Dim fld As String = MDL_LU03_Main.m_Joken.Hyoji_1(i).fieldSQL.Trim
                If fld <> "" AndAlso fldList.IndexOf(fld) < 0 Then
                    fldList.Add(fld)
                End If
            Next
            For i = 0 To MDL_LU03_Main.m_Joken.Hyoji_2.Count - 1
                Dim fld As String = MDL_LU03_Main.m_Joken.Hyoji_2(i).fieldSQL.Trim
                If fld <> "" AndAlso fldList.IndexOf(fld) < 0 Then
                    fldList.Add(fld)
                End If
            Next

            '並べ替え用のコード・名称出力項目を追加
            For i = 0 To sortDefList.Count - 1
                ' Sort keys add their code and name expressions too, because ColNm_Key and
                ' ColNm_KeyRm later name these columns in the result. An unmatched key from
                ' SetSortDef has empty strings and is skipped.
                Dim fld As String = sortDefList(i).KeyCd_SQL.Trim
                If fld.Trim <> "" AndAlso fldList.IndexOf(fld) < 0 Then
                    fldList.Add(fld)
                End If
                fld = sortDefList(i).KeyNm_SQL.Trim
                If fld <> "" AndAlso fldList.IndexOf(fld) < 0 Then
                    fldList.Add(fld)
                End If
            Next
            ' H.MDATA_NO and H.MIT_NO are always selected. Every further expression is written
            ' with a leading comma, so no trailing comma is left before FROM.
            sql.AppendLine("SELECT ")
            sql.AppendLine(" H.MDATA_NO, H.MIT_NO ")
            For i = 0 To fldList.Count - 1
                sql.AppendLine(" ," & fldList(i))
            Next
            sql.AppendLine("FROM ")
            '結合定義を取得
            sql.Append(MakeJoinTblSQL())
            '抽出条件文字列を取得
            sql.Append("WHERE " & MakeJokenSQL())
            '会社コード
            sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' ORDER BY uses the Sort_SQL of each non-empty key, joined with commas. The comma
            ' logic assumes Key(1) is set, which SetSortCombo provides by giving the first combo
            ' no blank item.
            sql.Append("ORDER BY ")
            For i = 1 To 3
                ' An empty key clears its column-name slots, so readers of m_Joken see no code or
                ' name column for that level. ColNm_KeyIsDate is left as it was.
                If m_Joken.Key(i) = "" Then
                    m_Joken.ColNm_Key(i) = ""
                    m_Joken.ColNm_KeyRm(i) = ""
                Else
                    If i <> 1 Then
                        sql.Append(", ")
                    End If
                    ' Uses i - 1 because SetSortDef fills the list from position 0 for keys 1 to
                    ' 3.
                    sql.Append(sortDefList(i - 1).Sort_SQL & " ASC ")
                    ' Stores the result column names (aliases without a table prefix) so that
                    ' later code can read the sort code and name columns from the DataSet; for the
                    ' 得意先 key these are TOKSK_CD and TOKSK_RM.
                    m_Joken.ColNm_Key(i) = sortDefList(i - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(i) = sortDefList(i - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(i) = sortDefList(i - 1).isDate
                End If
            Next
            ' Always appended after the chosen keys, so that lines of one 見積 stay in line order
            ' even when all chosen keys are equal.
            sql.AppendLine(", H.MDATA_NO ASC, B.LINE_NO ASC ")
            'SQLを実行する
            If gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "見積データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            iRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message carries its
            ' reflected type and method name after the exception text.
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        End Try

' Reached both after success and through GoTo on a query failure; the function returns whatever
' iRtn holds at this point.
Exit_Function:

        GetData = iRtn
    End Function
    ''' <summary>
    ''' 並べ替え定義を設定する
    ''' </summary>
    ''' <param name="PO_sortDefList">ソート定義をセットするリスト</param>
    ''' <remarks>
    ''' 並べ替え設定に沿った並べ替え定義をセットする
    ''' </remarks>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))
        ' Appends exactly three MeisaiSortDef entries, one each for m_Joken.Key(1) to Key(3), in
        ' that order. A key that matches no Case, including an empty one, still adds an
        ' initialized entry with empty strings, so positions stay aligned with key numbers.
        Dim sdf As MeisaiSortDef
        For i As Integer = 1 To 3
            sdf = New MeisaiSortDef
            sdf.Initialize()
            ' Select Case takes the first matching branch, so if a runtime value such as
            ' gstrHIN_BNR1 equals one of the literal labels listed above it, the literal branch
            ' wins.
            Select Case m_Joken.Key(i)
                Case "見積日"
                    ' Keys without a separate name column set KeyNm_SQL empty and reuse the code
                    ' column as KeyNm_FieldNm, so both the code and name slots point at DEN_YMD.
                    sdf.KeyCd_SQL = "H.DEN_YMD"
                    sdf.KeyNm_SQL = ""
                    sdf.Sort_SQL = "H.DEN_YMD"
                    sdf.KeyCd_FieldNm = "DEN_YMD"
                    sdf.KeyNm_FieldNm = "DEN_YMD"
                    ' isDate marks keys whose code column holds a date; GetData copies it into
                    ' ColNm_KeyIsDate.
                    sdf.isDate = True
                Case "得意先"
                    sdf.KeyCd_SQL = "H.TOKSK_CD"
                    sdf.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                    sdf.Sort_SQL = "H.TOKSK_CD"
                    sdf.KeyCd_FieldNm = "TOKSK_CD"
                    sdf.KeyNm_FieldNm = "TOKSK_RM"
                Case "現場"
                    ' Joins the customer code and site code into one aliased column, so a single
                    ' column orders sites within each customer. Sort_SQL repeats the expression
                    ' instead of using the alias.
                    sdf.KeyCd_SQL = "(H.TOKSK_CD + H.GENBA_CD) AS TOKSK_GENBA_CD"
                    sdf.KeyNm_SQL = "IsNull(GE.GENBA_RM, ' ') AS GENBA_RM"
                    sdf.Sort_SQL = "(H.TOKSK_CD + H.GENBA_CD)"
                    sdf.KeyCd_FieldNm = "TOKSK_GENBA_CD"
                    sdf.KeyNm_FieldNm = "GENBA_RM"
                Case "商品"
                    sdf.KeyCd_SQL = "B.HIN_CD"
                    sdf.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM"
                    sdf.Sort_SQL = "B.HIN_CD"
                    sdf.KeyCd_FieldNm = "HIN_CD"
                    sdf.KeyNm_FieldNm = "HIN_RM"
                Case "見積No"
                    sdf.KeyCd_SQL = "H.MIT_NO"
                    sdf.KeyNm_SQL = ""
                    sdf.Sort_SQL = "H.MIT_NO"
                    sdf.KeyCd_FieldNm = "MIT_NO"
                    sdf.KeyNm_FieldNm = "MIT_NO"
                Case "開始日"
                    sdf.KeyCd_SQL = "H.START_YMD"
                    sdf.KeyNm_SQL = ""
                    sdf.Sort_SQL = "H.START_YMD"
                    sdf.KeyCd_FieldNm = "START_YMD"
                    sdf.KeyNm_FieldNm = "START_YMD"
                    sdf.isDate = True
                Case "配達日"
                    sdf.KeyCd_SQL = "H.HAIT_YMD"
                    sdf.KeyNm_SQL = ""
                    sdf.Sort_SQL = "H.HAIT_YMD"
                    sdf.KeyCd_FieldNm = "HAIT_YMD"
                    sdf.KeyNm_FieldNm = "HAIT_YMD"
                    sdf.isDate = True
                Case "種別"
                    sdf.KeyCd_SQL = "B.HIN_SYU_CD"
                    sdf.KeyNm_SQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                    sdf.Sort_SQL = "B.HIN_SYU_CD"
                    sdf.KeyCd_FieldNm = "HIN_SYU_CD"
                    sdf.KeyNm_FieldNm = "HIN_SYU_RM"
                Case "状況"
                    sdf.KeyCd_SQL = "H.MIT_STATE"
                    ' Maps MIT_STATE to a label with a CASE; values outside the three
                    ' FKDef.genmMitState members get an empty name.
                    sdf.KeyNm_SQL = "CASE H.MIT_STATE WHEN " & FKDef.genmMitState.KariMitumori & " THEN '仮見積'"
                    sdf.KeyNm_SQL &= "WHEN " & FKDef.genmMitState.Mitumori & " THEN '見積' "
                    sdf.KeyNm_SQL &= "WHEN " & FKDef.genmMitState.Sittyu & " THEN '失注' ELSE '' END AS MIT_STATE_NM"
                    sdf.Sort_SQL = "H.MIT_STATE"
                    sdf.KeyCd_FieldNm = "MIT_STATE"
                    sdf.KeyNm_FieldNm = "MIT_STATE_NM"
                Case "受注確度"
                    sdf.KeyCd_SQL = "H.JYU_KAKUDO"
                    sdf.KeyNm_SQL = ""
                    sdf.Sort_SQL = "H.JYU_KAKUDO"
                    sdf.KeyCd_FieldNm = "JYU_KAKUDO"
                    sdf.KeyNm_FieldNm = "JYU_KAKUDO"
                Case "商品カナ名"
                    ' KeyCd_SQL carries an alias and a space fallback, while Sort_SQL orders by
                    ' the raw HN.HIN_KM column; lines with no product master row get a single
                    ' space as their code.
                    sdf.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    sdf.KeyNm_SQL = ""
                    sdf.Sort_SQL = "HN.HIN_KM"
                    sdf.KeyCd_FieldNm = "HIN_KM"
                    sdf.KeyNm_FieldNm = "HIN_KM"
                Case gstrHIN_BNR1
                    ' Each configurable classification key reads its code and name from its own
                    ' HNB alias, joined in MakeJoinTblSQL; missing master rows give a single
                    ' space.
                    sdf.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    sdf.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    sdf.Sort_SQL = "HNB1.HIN_BNR_CD"
                    sdf.KeyCd_FieldNm = "HIN_BNR_CD1"
                    sdf.KeyNm_FieldNm = "HIN_BNR_NM1"
                Case gstrHIN_BNR2
                    sdf.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    sdf.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    sdf.Sort_SQL = "HNB2.HIN_BNR_CD"
                    sdf.KeyCd_FieldNm = "HIN_BNR_CD2"
                    sdf.KeyNm_FieldNm = "HIN_BNR_NM2"
                Case gstrHIN_BNR3
                    sdf.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    sdf.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    sdf.Sort_SQL = "HNB3.HIN_BNR_CD"
                    sdf.KeyCd_FieldNm = "HIN_BNR_CD3"
                    sdf.KeyNm_FieldNm = "HIN_BNR_NM3"
                Case "商品分類全て"
                    ' Joins the three classification codes from HN with spaces between them, and
                    ' the three names from HNB1 to HNB3 the same way, so one key orders by the
                    ' whole hierarchy. Example: codes A and B with a missing third give 'A B  '.
                    sdf.KeyCd_SQL = " ("
                    sdf.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD1, ' ')  + ' ' + "
                    sdf.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD2, ' ')  + ' ' + "
                    sdf.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD3, ' ')) AS HIN_BNR_CD_ALL"
                    sdf.KeyNm_SQL = " ("
                    sdf.KeyNm_SQL &= "ISNULL(HNB1.HIN_BNR_NM, ' ')  + ' ' + "
                    sdf.KeyNm_SQL &= "ISNULL(HNB2.HIN_BNR_NM, ' ')  + ' ' + "
                    sdf.KeyNm_SQL &= "ISNULL(HNB3.HIN_BNR_NM, ' ')) AS HIN_BNR_NM_ALL"
                    ' Sort_SQL names the select alias HIN_BNR_CD_ALL directly. This works in ORDER
                    ' BY only because GetData adds KeyCd_SQL to the select list.
                    sdf.Sort_SQL = "HIN_BNR_CD_ALL"
                    sdf.KeyCd_FieldNm = "HIN_BNR_CD_ALL"
                    sdf.KeyNm_FieldNm = "HIN_BNR_NM_ALL"
                Case "担当者"
                    sdf.KeyCd_SQL = "H.TAN_CD"
                    sdf.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    sdf.Sort_SQL = "H.TAN_CD"
                    sdf.KeyCd_FieldNm = "TAN_CD"
                    sdf.KeyNm_FieldNm = "TAN_RM"
                Case "事業所"
                    sdf.KeyCd_SQL = "H.JIGYOU_CD"
                    sdf.KeyNm_SQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                    sdf.Sort_SQL = "H.JIGYOU_CD"
                    sdf.KeyCd_FieldNm = "JIGYOU_CD"
                    sdf.KeyNm_FieldNm = "JIGYOU_RM"
                Case "仕入先"
                    sdf.KeyCd_SQL = "B.SIRSK_CD"
                    sdf.KeyNm_SQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                    sdf.Sort_SQL = "B.SIRSK_CD"
                    sdf.KeyCd_FieldNm = "SIRSK_CD"
                    sdf.KeyNm_FieldNm = "SIRSK_RM"
            End Select
            ' Added after the Select, so even unmatched keys produce an entry.
            PO_sortDefList.Add(sdf)
        Next
    End Sub

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">エスケープする値</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Function EscapeSql(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so callers can concatenate without null checks.
        ' Otherwise each single quote is doubled, so ab'c becomes ab''c inside a quoted literal.
        ' Percent signs and underscores are not touched, so in LIKE patterns they keep their
        ' wildcard meaning.
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 数値条件をSQL数値リテラルに変換する
    ''' </summary>
    ''' <param name="PI_Value">数値文字列</param>
    ''' <returns>SQL数値リテラル</returns>
    Private Function ToSqlNumber(ByVal PI_Value As String) As String
        ' Parses with the current culture's separators and writes the invariant form, so SQL
        ' always sees a period as the decimal point and no grouping. Example: under a culture with
        ' comma grouping, 1,234.50 is emitted as 1234.50. Text that does not parse throws
        ' FormatException, which the callers' Try blocks turn into an error message.
        Dim num As Decimal = Decimal.Parse(PI_Value, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture)
        Return num.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function MakeJokenSQL() As String
        ' Returns WHERE fragments, each ending in AND, for every filter set in m_Joken, so the
        ' caller must append one more predicate; every caller appends the KAISYA_CD check. The
        ' aliases used here (H, B, TK, TokTN, HN, HNS, DN) must exist in the FROM clause of every
        ' query that uses this text.
        Dim sql As New System.Text.StringBuilder

        With MDL_LU03_Main.m_Joken
            ' Applied unconditionally, so the result is never empty and lines with DENKU_CD 'C90'
            ' never appear.
            sql.AppendLine(" B.DENKU_CD <> 'C90' AND ") '注意
            ' When MeisaiLoss is off, lines whose LOSS_FL equals the Sittyu value are excluded.
            If .MeisaiLoss = False Then
                sql.AppendLine(" B.LOSS_FL <> " & FKDef.genmMitLossFl.Sittyu & " AND ")
            End If
            ' When MeisaiKei is off, lines with the four DENKU_CD values CA1 to CA4 are excluded.
            If .MeisaiKei = False Then
                sql.AppendLine(" B.DENKU_CD <> 'CA1' AND ")
                sql.AppendLine(" B.DENKU_CD <> 'CA2' AND ")
                sql.AppendLine(" B.DENKU_CD <> 'CA3'  AND ")
                sql.AppendLine(" B.DENKU_CD <> 'CA4' AND ")
            End If
            '受注リレー ありorなし の場合
            If .JyuRelay_Ari = False OrElse .JyuRelay_Nasi = False Then
                If .JyuRelay_Ari = True Then
                    sql.AppendLine( _
                        " H.JYU_RELAY_FL <> " & _
                            FKDef.genmJyuRelayFl.Nasi & " AND ")
                ElseIf .JyuRelay_Nasi = True Then
                    sql.AppendLine( _
                        " H.JYU_RELAY_FL <> " & _
                        FKDef.genmJyuRelayFl.Ari & " AND ")
                End If
            End If
            ' Filters unless both Rental and Hanbai are set. Rental alone keeps HIN_SYU_BNR at or
            ' above the Rental value; Hanbai alone, and also both cleared, keeps values below it.
            ' Since Joken.Initialize leaves both False, a freshly initialized m_Joken gets the
            ' below-Rental filter, and every preset in SetDefaultJoken sets both to True. Lines
            ' with no HNS row have a NULL HIN_SYU_BNR and fail either comparison.
            If MDL_LU03_Main.m_Joken.Rental = False OrElse MDL_LU03_Main.m_Joken.Hanbai = False Then
                If MDL_LU03_Main.m_Joken.Rental = True Then
                    sql.AppendLine( _
                        " (HNS.HIN_SYU_BNR >= " & _
                        FKDef.genmHinSyuBnr.Rental & ") AND ")
                Else
                    sql.AppendLine( _
                        " (HNS.HIN_SYU_BNR < " & _
                        FKDef.genmHinSyuBnr.Rental & ") AND ")
                End If
            End If
            ' Date bounds are compared as quoted strings, so they must be in the same text form as
            ' the stored columns; an empty bound adds no condition.
            If .DenYmdFr <> "" Then sql.AppendLine(" H.DEN_YMD >= '" & EscapeSql(.DenYmdFr) & "' AND ")
            If .DenYmdTo <> "" Then sql.AppendLine(" H.DEN_YMD <= '" & EscapeSql(.DenYmdTo) & "' AND ")
            If .StartYmdFr <> "" Then sql.AppendLine("H.START_YMD >= '" & EscapeSql(.StartYmdFr) & "' AND ")
            If .StartYmdTo <> "" Then sql.AppendLine("H.START_YMD <= '" & EscapeSql(.StartYmdTo) & "' AND ")
            If .HaitYmdFr <> "" Then sql.AppendLine("H.HAIT_YMD >= '" & EscapeSql(.HaitYmdFr) & "' AND ")
            If .HaitYmdTo <> "" Then sql.AppendLine("H.HAIT_YMD <= '" & EscapeSql(.HaitYmdTo) & "' AND ")
            ' Skipped when all three states are selected. Otherwise the chosen states are joined
            ' with OR: one state gives a bare equality followed by AND, and two give a
            ' parenthesized pair followed by AND. With none chosen the list stays empty, the loop
            ' adds nothing and no state filter applies. The Initialize defaults (仮見積 and 見積 on, 失注
            ' off) produce the two-state form.
            If Not (.MitStateKari And .MitStateMitumori And .MitStateSittyu) Then
                Dim subCondition As New List(Of String)
                If .MitStateKari Then
                    subCondition.Add("H.MIT_STATE = " & FKDef.genmMitState.KariMitumori)
                End If
                If .MitStateMitumori Then
                    subCondition.Add("H.MIT_STATE = " & FKDef.genmMitState.Mitumori)
                End If
                If .MitStateSittyu Then
                    subCondition.Add("H.MIT_STATE = " & FKDef.genmMitState.Sittyu)
                End If
                If subCondition.Count = 1 Then
                    sql.AppendLine(subCondition(0) & " AND ")
                Else
                    ' The first condition opens the parenthesis, the last closes it and appends
                    ' AND, and any middle one is joined with OR; with two conditions the middle
                    ' branch never runs.
                    For i = 0 To subCondition.Count - 1
                        If i = 0 Then
                            sql.Append("(" & subCondition(i) & " ")
                        ElseIf i = subCondition.Count - 1 Then
                            sql.AppendLine(" OR " & subCondition(i) & ") AND  ")
                        Else
                            sql.Append(" OR " & subCondition(i) & "  ")

                        End If
                    Next
                End If
            End If
            ' The test trims the value but the literal uses it untrimmed, so a value made only of
            ' spaces adds no condition, while surrounding spaces on a real value are kept.
            If Trim(.MitNoFr) <> "" Then sql.AppendLine(" H.MIT_NO >= '" & EscapeSql(.MitNoFr) & "' AND ")
            If Trim(.MitNoTo) <> "" Then sql.AppendLine(" H.MIT_NO <= '" & EscapeSql(.MitNoTo) & "' AND ")
            If .JigyouCd <> "" Then sql.AppendLine(" H.JIGYOU_CD = '" & EscapeSql(.JigyouCd) & "' AND ")
            If .BukaCd <> "" Then sql.AppendLine(" H.BUKA_CD = '" & EscapeSql(.BukaCd) & "' AND ")
            If .TanCd <> "" Then sql.AppendLine(" H.TAN_CD = '" & EscapeSql(.TanCd) & "' AND ")
            ' Same pattern as the state filter, applied to TK.HOSYO_SEIQ_FL. It is skipped when
            ' all three checks are on (the Initialize default), joins the chosen ones with OR
            ' otherwise, and adds no condition when none are on.
            If Not (.NyukojiChk And .SyukkojiChk And .MukouCk) Then
                Dim subCondition As New List(Of String)
                If .NyukojiChk Then
                    subCondition.Add("TK.HOSYO_SEIQ_FL = " & FKDef.genmHosyoSeqFl.Nyu)
                End If
                If .SyukkojiChk Then
                    subCondition.Add("TK.HOSYO_SEIQ_FL  = " & FKDef.genmHosyoSeqFl.Syu)
                End If
                If .MukouCk Then
                    subCondition.Add("TK.HOSYO_SEIQ_FL  = " & FKDef.genmHosyoSeqFl.Mukou)
                End If
                If subCondition.Count = 1 Then
                    sql.AppendLine(subCondition(0) & " AND ")
                Else
                    For i = 0 To subCondition.Count - 1
                        If i = 0 Then
                            sql.Append("(" & subCondition(i) & " ")
                        ElseIf i = subCondition.Count - 1 Then
                            sql.AppendLine(" OR " & subCondition(i) & ") AND  ")
                        Else
                            sql.Append(" OR " & subCondition(i) & "  ")

                        End If
                    Next
                End If
            End If
            ' Both the test and the literal use the trimmed value here.
            If Trim(.HenkYmdFr) <> "" Then sql.AppendLine(" B.HENK_YMD >= '" & EscapeSql(Trim(.HenkYmdFr)) & "' AND ")
            If Trim(.HenkYmdTo) <> "" Then sql.AppendLine(" B.HENK_YMD <= '" & EscapeSql(Trim(.HenkYmdTo)) & "' AND ")
            ' Numeric bounds go through ToSqlNumber and are written without quotes; a value that
            ' does not parse throws and aborts the whole query build.
            If .HosyonisuFr <> "" Then sql.AppendLine(" B.HOSYO_NISSU >= " & ToSqlNumber(.HosyonisuFr) & " AND ")
            If .HosyonisuTo <> "" Then sql.AppendLine(" B.HOSYO_NISSU <= " & ToSqlNumber(.HosyonisuTo) & " AND ")
            If .TokskCdFr <> "" Then sql.AppendLine("H.TOKSK_CD >= '" & EscapeSql(.TokskCdFr) & "' AND ")
            If .TokskCdTo <> "" Then sql.AppendLine("H.TOKSK_CD <= '" & EscapeSql(.TokskCdTo) & "' AND ")
            ' One search term is matched against both GENBA_NM1 and GENBA_NM2. The parentheses
            ' keep the OR from binding to the surrounding ANDs, and the N prefix makes the pattern
            ' a Unicode literal.
            If .GenbaNm_Like <> "" Then
                sql.AppendLine(" (H.GENBA_NM1 LIKE N'%" & EscapeSql(.GenbaNm_Like) & "%' OR H.GENBA_NM2 LIKE N'%" & EscapeSql(.GenbaNm_Like) & "%') AND ")
            End If
            If .HaitKbn <> "" Then sql.AppendLine("B.HAIT_KBN = '" & EscapeSql(.HaitKbn) & "' AND ")
            If .HenkKbn <> "" Then sql.AppendLine("B.HENK_KBN = '" & EscapeSql(.HenkKbn) & "' AND ")
            If .Gotantou_Like <> "" Then sql.AppendLine(" (H.GOTANTOU LIKE N'%" & EscapeSql(.Gotantou_Like) & "%') AND ")
            If .TokskTno_Like <> "" Then sql.AppendLine(" (H.TOKSK_TNO LIKE N'%" & EscapeSql(.TokskTno_Like) & "%') AND ")
            If .Kenmei_Like <> "" Then sql.AppendLine(" H.KENMEI LIKE N'%" & EscapeSql(.Kenmei_Like) & "%' AND ")
            If .Tekiyou_Like <> "" Then sql.AppendLine(" H.TEKI_NM LIKE N'%" & EscapeSql(.Tekiyou_Like) & "%' AND ")
            If .Memo_Like <> "" Then sql.AppendLine(" (H.MEMO LIKE N'%" & EscapeSql(.Memo_Like) & "%') AND ")
            If .TorihikiNm_Like <> "" Then sql.AppendLine(" (H.TORIHIKI_NM LIKE N'%" & EscapeSql(.TorihikiNm_Like) & "%') AND ")
            If .YukokigenNm_Like <> "" Then sql.AppendLine(" (H.YUKOKIGEN_NM LIKE N'%" & EscapeSql(.YukokigenNm_Like) & "%') AND ")
            If .InpmanCd <> "" Then sql.AppendLine(" H.INPMAN = '" & EscapeSql(.InpmanCd) & "' AND ")
            ' Widens the bounds to whole days by adding 00:00:00 and 23:59:59 to the text from
            ' Com06.Com06_DayFmt, so a timestamp anywhere within the end day is included.
            If .ChgYmdFr <> "" Then sql.AppendLine(" H.CHG_YMD >= '" & Com06.Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            If .ChgYmdTo <> "" Then sql.AppendLine(" H.CHG_YMD <= '" & Com06.Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
            If .DenkuCd <> "" Then sql.AppendLine(" B.DENKU_CD = '" & EscapeSql(.DenkuCd) & "' AND ")
            If .SoukoCd <> "" Then sql.AppendLine(" B.SOUKO_CD = '" & EscapeSql(.SoukoCd) & "' AND ")
            If .HinCdFr <> "" Then sql.AppendLine(" B.HIN_CD >= '" & EscapeSql(.HinCdFr) & "' AND ")
            If .HinCdTo <> "" Then sql.AppendLine(" B.HIN_CD <= '" & EscapeSql(.HinCdTo) & "' AND ")
            If .Hinmei_Like <> "" Then sql.AppendLine(" (B.HIN_NM1 LIKE N'%" & EscapeSql(.Hinmei_Like) & "%') AND ")
            If .HinNm2_Like <> "" Then sql.AppendLine(" (B.KIKAKU LIKE N'%" & EscapeSql(.HinNm2_Like) & "%') AND ")
            ' Builds a quoted, comma-separated IN list from whichever of the three kind codes are
            ' set, skipping empty ones. Example: HinSyuCd1 'A', HinSyuCd2 empty and HinSyuCd3 'C'
            ' give B.HIN_SYU_CD IN ('A' , 'C').
            Dim SyuCd As String = ""
            If .HinSyuCd1 <> "" Then
                SyuCd = "'" & EscapeSql(.HinSyuCd1) & "'"
            End If
            If .HinSyuCd2 <> "" Then
                If SyuCd = "" Then
                    SyuCd = "'" & EscapeSql(.HinSyuCd2) & "'"
                Else
                    SyuCd &= " , '" & EscapeSql(.HinSyuCd2) & "'"
                End If
            End If
            If .HinSyuCd3 <> "" Then
                If SyuCd = "" Then
                    SyuCd = "'" & EscapeSql(.HinSyuCd3) & "'"
                Else
                    SyuCd &= " , '" & EscapeSql(.HinSyuCd3) & "'"
                End If
            End If
            If SyuCd <> "" Then sql.AppendLine(" B.HIN_SYU_CD IN (" & SyuCd & ") AND ")
            If .SurFr <> "" Then sql.AppendLine(" B.SUR >= " & ToSqlNumber(.SurFr) & " AND ")
            If .SurTo <> "" Then sql.AppendLine(" B.SUR <= " & ToSqlNumber(.SurTo) & " AND ")
            If .TankaFr <> "" Then sql.AppendLine(" B.TANKA >= " & ToSqlNumber(.TankaFr) & " AND ")
            If .TankaTo <> "" Then sql.AppendLine(" B.TANKA <= " & ToSqlNumber(.TankaTo) & " AND ")
            If .KinFr <> "" Then sql.AppendLine(" B.KIN >= " & ToSqlNumber(.KinFr) & " AND ")
            If .KinTo <> "" Then sql.AppendLine(" B.KIN <= " & ToSqlNumber(.KinTo) & " AND ")
            If .SirskCd <> "" Then sql.AppendLine(" B.SIRSK_CD = '" & EscapeSql(.SirskCd) & "' AND ")
            If .Bikou_Like <> "" Then sql.AppendLine(" B.BIKOU LIKE N'%" & EscapeSql(.Bikou_Like) & "%' AND ")
            ' Mark is compared as a number through ToSqlNumber, so a value of 1 filters CHECK_MK =
            ' 1, the same value that MakeCellDef shows as ○.
            If .Mark <> "" Then sql.AppendLine(" B.CHECK_MK = " & ToSqlNumber(.Mark) & " AND ")
            If .TokskKbn1 <> "" Then sql.AppendLine(" TK.TOKSK_KBN1 = '" & EscapeSql(.TokskKbn1) & "' AND ")
            If .TokskKbn2 <> "" Then sql.AppendLine(" TK.TOKSK_KBN2 = '" & EscapeSql(.TokskKbn2) & "' AND ")
            If .TokskKbn3 <> "" Then sql.AppendLine(" TK.TOKSK_KBN3 = '" & EscapeSql(.TokskKbn3) & "' AND ")
            If .TokskKbn4 <> "" Then sql.AppendLine(" TK.TOKSK_KBN4 = '" & EscapeSql(.TokskKbn4) & "' AND ")
            If .TokskKbn5 <> "" Then sql.AppendLine(" TK.TOKSK_KBN5 = '" & EscapeSql(.TokskKbn5) & "' AND ")
            If .TokskBnrCd <> "" Then sql.AppendLine(" TK.TOKSK_BNR_CD = '" & EscapeSql(.TokskBnrCd) & "' AND ")
            ' The two spellings 0 and 00 are both written as '0'; any other value is used as
            ' typed. Example: 00 filters SIME_YMD1 = '0', while 20 filters SIME_YMD1 = '20'.
            If .TokskSime <> "" Then
                If .TokskSime = "0" Or .TokskSime = "00" Then
                    sql.AppendLine(" TK.SIME_YMD1 = '0' AND ")
                Else
                    sql.AppendLine("TK.SIME_YMD1 = '" & EscapeSql(.TokskSime) & "' AND ")
                End If
            End If
            If .TokJigyouCd <> "" Then sql.AppendLine(" TK.JIGYOU_CD = '" & EscapeSql(.TokJigyouCd) & "' AND ")
            ' Filters on the TokTN alias, the staff row for the customer's EIG_TNT_CD, so the FROM
            ' clause needs the TokTN join.
            If .TokBukaCd <> "" Then sql.AppendLine(" TokTN.BUKA_CD = '" & EscapeSql(.TokBukaCd) & "' AND ")
            If .TokTanCd <> "" Then sql.AppendLine(" TK.EIG_TNT_CD = '" & EscapeSql(.TokTanCd) & "' AND ")
            If .HinKbn1 <> "" Then sql.AppendLine(" HN.HIN_KBN1 = '" & EscapeSql(.HinKbn1) & "' AND ")
            If .HinKbn2 <> "" Then sql.AppendLine(" HN.HIN_KBN2 = '" & EscapeSql(.HinKbn2) & "' AND ")
            If .HinKbn3 <> "" Then sql.AppendLine(" HN.HIN_KBN3 = '" & EscapeSql(.HinKbn3) & "' AND ")
            If .HinKbn4 <> "" Then sql.AppendLine(" HN.HIN_KBN4 = '" & EscapeSql(.HinKbn4) & "' AND ")
            If .HinKbn5 <> "" Then sql.AppendLine(" HN.HIN_KBN5 = '" & EscapeSql(.HinKbn5) & "' AND ")
            If .HinBnrCd1 <> "" Then sql.AppendLine(" HN.HIN_BNR_CD1 = '" & EscapeSql(.HinBnrCd1) & "' AND ")
            If .HinBnrCd2 <> "" Then sql.AppendLine("HN.HIN_BNR_CD2 = '" & EscapeSql(.HinBnrCd2) & "' AND ")
            If .HinBnrCd3 <> "" Then sql.AppendLine("HN.HIN_BNR_CD3 = '" & EscapeSql(.HinBnrCd3) & "' AND ")

            ' In tax-excluded mode, lines whose 伝区 has ZEIDEN_FL equal to the Denpyou value are
            ' left out. DN is an INNER JOIN, so every remaining line has a DN row to test.
            If .ZeiKomi = False Then
                '税抜き チェックが外れているときは、税込の伝票を除く
                sql.AppendLine(" NOT DN.ZEIDEN_FL = " & FKDef.genmZeidenFl.Denpyou & " AND ")
            End If

        End With
        ' The text ends with AND and a line break, which is why callers append the KAISYA_CD
        ' predicate right after it.
        MakeJokenSQL = sql.ToString
    End Function

    Public Function MakeJoinTblSQL() As String
        ' Builds the FROM clause used by GetData and MakeGokeiSQL: H first, then the derived line
        ' table B, then the masters. Order matters because later ON clauses reference earlier
        ' aliases: B needs H, HNB1 to HNB3 need HN, and TokTN needs TK. Every master except KZ is
        ' restricted to gstrKaiCd in its ON clause.
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("D01_MIT_HD AS H ")
        ' Inserted right after H because the derived table's ON clause references H.MDATA_NO, and
        ' DN, HNS, HN and the other joins below reference B.
        sql.Append(MakeJoinTblSQL_Bd())
        'Tokskは必須に
        sql.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                            " TK.TOKSK_CD = H.TOKSK_CD AND " & _
                            "TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        '現場
        sql.AppendLine("LEFT JOIN M33_GENBA AS GE ON " & _
                            " GE.TOKSK_CD = H.TOKSK_CD AND " & _
                            "GE.GENBA_CD = H.GENBA_CD AND " & _
                            "GE.KAISYA_CD = '" & gstrKaiCd & "' ")
        '伝区
        sql.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                            " DN.DENKU_CD = B.DENKU_CD AND " & _
                            "DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        '担当者
        sql.AppendLine("LEFT JOIN M29_TANTO AS TN ON " & _
                            "TN.TAN_CD = H.TAN_CD AND " & _
                            "TN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' M20_JIGYOUSYO supplies JG.JIGYOU_RM for the 事業所 sort key and the 事業所略名 cell.
        sql.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON " & _
                            "JG.JIGYOU_CD = H.JIGYOU_CD AND " & _
                            "JG.KAISYA_CD = '" & gstrKaiCd & "' ")
        '配達区分
        sql.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON " & _
                            " HaitKB.HAIHEN_FL =  " & FKDef.genmKB_HAIHEN.Haisya & " AND " & _
                            " HaitKB.HAIHEN_CD = B.HAIT_KBN AND " & _
                            "HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
        '返却区分
        sql.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON " & _
                            " HenkKB.HAIHEN_FL =  " & FKDef.genmKB_HAIHEN.Henpin & " AND " & _
                            " HenkKB.HAIHEN_CD = B.HENK_KBN AND " & _
                            "HenkKB.KAISYA_CD = '" & gstrKaiCd & "' ")
        '課税区分
        sql.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON " & _
                            " KZ.KAZEI = B.KAZEI_CD ")
        '種別
        sql.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                            " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " & _
                            "HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        '倉庫
        sql.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                            " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                            "SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        '仕入先
        sql.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " & _
                            " SK.SIRSK_CD = B.SIRSK_CD AND " & _
                            "SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        '商品
        sql.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                            " HN.HIN_CD = B.HIN_CD AND " & _
                            "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        '商品分類1～3
        sql.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " & _
                            " HNB1.HIN_BNR_KBN = '1' AND " & _
                            " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND " & _
                            "HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' HNB2 matches on both the first-level code and its own code, so a second-level name is
        ' found only under the product's own first-level code.
        sql.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " & _
                            " HNB2.HIN_BNR_KBN = '2' AND " & _
                            " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                            " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND " & _
                            "HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' HNB3 also matches the first two levels, so third-level codes are looked up within their
        ' parent path. When any level is missing, the LEFT JOIN leaves the name NULL, and the
        ' ISNULL wrappers in the select lists turn it into a space or an empty string.
        sql.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " & _
                            " HNB3.HIN_BNR_KBN = '3' AND " & _
                            " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                            " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " & _
                            " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND " & _
                            "HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' A second join to M29_TANTO, aliased TokTN, resolves the customer's EIG_TNT_CD;
        ' MakeJokenSQL filters its BUKA_CD for TokBukaCd.
        sql.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON " & _
                            "TokTN.TAN_CD = TK.EIG_TNT_CD AND " & _
                            "TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The INNER JOINs to TK and DN drop lines whose customer or 伝区 row is missing for the
        ' company. The other masters are LEFT JOINs, so a missing master row keeps the line with
        ' NULL columns.
        MakeJoinTblSQL = sql.ToString
    End Function

    ''' <summary>
    ''' 見積テーブルＢｄ（商品行報）の定義を作成します
    ''' </summary>
    Public Function MakeJoinTblSQL_Bd() As String
        ' Produces an INNER JOIN to a derived table B that pairs each ordinary line (GYO_SYU_FL =
        ' Meisai) with the KihonLine row sharing its MDATA_NO and MMEI_SEQ. The Kihon values come
        ' through as KIHON_ columns that default to 0, so lines without a partner still add up,
        ' and Normal.* keeps all original line columns under their own names.
        Dim sql As New System.Text.StringBuilder

        ' Starts and ends with empty lines so the fragment can be spliced between other AppendLine
        ' output.
        sql.AppendLine("")
        sql.AppendLine("INNER JOIN (SELECT ")
        '基本料
        sql.AppendLine("  IsNull(Kihon.TANKA, 0) AS KIHON_TANKA, IsNull(Kihon.KIN, 0) AS KIHON_KIN, ")
        sql.AppendLine("  IsNull(Kihon.ZEIOFF, 0) AS KIHON_ZEIOFF, IsNull(Kihon.ZEI, 0) AS KIHON_ZEI, IsNull(Kihon.IKKATUZEI, 0) AS KIHON_IKKATUZEI, ")
        sql.AppendLine("  IsNull(Kihon.GENTANKA, 0) AS KIHON_GENTANKA, ")
        sql.AppendLine("  IsNull(Kihon.GENKA, 0) AS KIHON_GENKA, ")
        sql.AppendLine("  Normal.* ")
        sql.AppendLine(" FROM ")
        ' Only Meisai rows become B lines; KihonLine rows appear only as KIHON_ columns of their
        ' partner line, so they are not counted as separate lines.
        sql.AppendLine("  (SELECT * FROM D02_MIT_BD WHERE GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Meisai & ") AS Normal ")
        sql.AppendLine(" LEFT JOIN ")
        sql.AppendLine("  (SELECT * FROM D02_MIT_BD WHERE GYO_SYU_FL = " & FKDef.genmGyoSyuFl.KihonLine & ") AS Kihon ON ")
        ' The company filter for the Kihon side sits in the LEFT JOIN condition, so a Kihon row of
        ' another company is simply not matched and its KIHON_ values fall back to 0.
        sql.AppendLine("  Kihon.MDATA_NO = Normal.MDATA_NO And Kihon.MMEI_SEQ = Normal.MMEI_SEQ AND Kihon.KAISYA_CD = '" & gstrKaiCd & "'")
        ' Joins B to H by MDATA_NO and restricts it to gstrKaiCd here, which also filters the
        ' Normal side, since that subquery has no company condition.
        sql.AppendLine(") AS B ON " & _
                            " B.MDATA_NO = H.MDATA_NO AND " & _
                            "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        sql.AppendLine("")

        MakeJoinTblSQL_Bd = sql.ToString
    End Function

    ''' <summary>
    ''' 見積合計表の出力対象データを取得します
    ''' </summary>
    ''' <param name="PO_ds">見積データ取得先データセット</param>
    ''' <param name="PO_ErrMsg">>エラーメッセージ</param>
    ''' <returns>0：正常終了、0以外：エラー</returns>
    ''' <remarks>
    ''' データ出力対象を全件取得します
    ''' </remarks>
    Public Function GetGokeiData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Runs the grouped total query from MakeGokeiSQL and, when rows come back, lets
        ' SetOtherValue add margin columns and subtotal rows in place. iRtn stays -255 on any
        ' failure, including cancellation inside SetOtherValue.
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQLを実行する
            If gcnnMain.ExecuteAdapter(MakeGokeiSQL(), PO_ds, "") < 0 Then
                PO_ErrMsg = "見積データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            ' An empty result skips SetOtherValue, so no ARARI columns and no total rows are
            ' added, and the caller gets an empty table with return 0.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                'その他の項目セット
                Dim PI_dt As DataTable = PO_ds.Tables(0)
                ' SetOtherValue shows its own message box when it fails or is cancelled, so
                ' PO_ErrMsg has already been displayed when this returns a failure.
                If SetOtherValue(PI_dt, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If
            End If
            iRtn = 0
        Catch ex As Exception
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        End Try

Exit_Function:

        GetGokeiData = iRtn
    End Function

    Public Function MakeGokeiSQL() As String
        ' An outer query sums per key combination over an inner SELECT that derives KEY1 to KEY3
        ' code and name columns from m_Joken.Key, so the grouping levels follow the chosen sort
        ' keys. KEY_KEI_FL is 0 for these rows. The ORDER BY on the three code columns keeps rows
        ' with the same KEY1, and with the same KEY1/KEY2 pair, next to each other, which
        ' SetOtherValue's break detection needs.
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT 0 AS KEY_KEI_FL, ")
        sql.AppendLine(" A.KEY1_CD, A.KEY1_NM, A.KEY2_CD, A.KEY2_NM, A.KEY3_CD, A.KEY3_NM, ")
        sql.AppendLine(" SUM(A.SUR) AS SUR, ")
        sql.AppendLine(" SUM(A.NORMAL_KIN) AS NORMAL_KIN, ")
        sql.AppendLine(" SUM(A.KIHON_KIN) AS KIHON_KIN, ")
        ' TARGET_KIN is the group sum of ordinary plus basic amounts; GoukeiStruct.Kin repeats the
        ' same addition for subtotal rows.
        sql.AppendLine(" SUM(A.NORMAL_KIN + A.KIHON_KIN) AS TARGET_KIN, ")
        sql.AppendLine(" SUM(A.ZEIOFF) AS ZEIOFF, SUM(A.GENKA) AS GENKA ")
        sql.AppendLine("FROM ")
        sql.AppendLine("(SELECT ")
        Dim keyCdSQL As String
        Dim keyNmSQL As String
        ' Mirrors the cases in SetSortDef but yields plain expressions without aliases, because
        ' the alias is added below as KEYn_CD and KEYn_NM.
        For i As Integer = 1 To 3
            keyCdSQL = ""
            keyNmSQL = ""
            '並べ替え(見出し)項目の分設定
            Select Case m_Joken.Key(i)
                Case "見積日"
                    keyCdSQL = "H.DEN_YMD"
                    keyNmSQL = ""
                Case "得意先"
                    keyCdSQL = "H.TOKSK_CD"
                    keyNmSQL = "IsNull(TK.TOKSK_RM, '')"
                Case "現場"
                    ' Trims trailing spaces and puts a period between the two codes, so customer
                    ' A01 padded with spaces and site 005 become A01.005; SetSortDef joins them
                    ' without trimming or a separator.
                    keyCdSQL = "(RTRIM(H.TOKSK_CD) + '.' + RTRIM(H.GENBA_CD))"
                    keyNmSQL = "IsNull(GE.GENBA_RM, ' ')"
                Case "商品"
                    keyCdSQL = "B.HIN_CD"
                    keyNmSQL = "IsNull(HN.HIN_RM, '')"
                Case "見積No"
                    keyCdSQL = "H.MIT_NO"
                    keyNmSQL = ""
                Case "開始日"
                    keyCdSQL = "H.START_YMD"
                    keyNmSQL = ""
                Case "配達日"
                    keyCdSQL = "H.HAIT_YMD"
                    keyNmSQL = ""
                Case "種別"
                    keyCdSQL = "B.HIN_SYU_CD"
                    keyNmSQL = "IsNull(HNS.HIN_SYU_RM, ' ')"
                Case "状況"
                    ' MIT_STATE is cast to varchar here. Unlike the detail query, any state other
                    ' than the first two is labelled 失注.
                    keyCdSQL = "CAST(H.MIT_STATE AS varchar)"
                    keyNmSQL = "(CASE H.MIT_STATE WHEN " & FKDef.genmMitState.KariMitumori & " " & _
                                            "THEN '仮見積' " & _
                                            "WHEN " & FKDef.genmMitState.Mitumori & " " & _
                                            "THEN '見積' " & _
                                            "ELSE '失注' END)"
                Case "受注確度"
                    keyCdSQL = "H.JYU_KAKUDO"
                    keyNmSQL = ""
                Case "商品カナ名"
                    keyCdSQL = "IsNull(HN.HIN_KM, ' ')"
                    keyNmSQL = ""
                Case gstrHIN_BNR1
                    ' Group keys use the codes stored on HN rather than the HNB rows, so products
                    ' whose code has no classification master row still group by code, with a
                    ' blank name.
                    keyCdSQL = "IsNull(HN.HIN_BNR_CD1, ' ')"
                    keyNmSQL = "IsNull(HNB1.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR2
                    keyCdSQL = "IsNull(HN.HIN_BNR_CD2, ' ')"
                    keyNmSQL = "IsNull(HNB2.HIN_BNR_NM, ' ')"
                Case gstrHIN_BNR3
                    keyCdSQL = "IsNull(HN.HIN_BNR_CD3, ' ')"
                    keyNmSQL = "IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case "商品分類全て"
                    keyCdSQL = "(IsNull(HN.HIN_BNR_CD1, ' ') + ' ' + IsNull(HN.HIN_BNR_CD2, ' ') + ' ' + IsNull(HN.HIN_BNR_CD3, ' '))"
                    keyNmSQL = "IsNull(HNB1.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB2.HIN_BNR_NM, ' ') + ' ' + IsNull(HNB3.HIN_BNR_NM, ' ')"
                Case "担当者"
                    keyCdSQL = "H.TAN_CD"
                    keyNmSQL = "IsNull(TN.TAN_RM, '')"
                Case "事業所"
                    keyCdSQL = "H.JIGYOU_CD"
                    keyNmSQL = "IsNull(JG.JIGYOU_RM, '')"
                Case "仕入先"
                    keyCdSQL = "B.SIRSK_CD"
                    keyNmSQL = "IsNull(SK.SIRSK_RM, ' ')"
                ' An empty or unknown key produces constant ' ' columns, so all rows fall into one
                ' group at that level.
                Case Else
                    keyCdSQL = ""
                    keyNmSQL = ""
            End Select
            ' Each level always emits both columns, so the outer SELECT and GROUP BY can name KEY1
            ' to KEY3 whichever keys are set.
            If keyCdSQL = "" Then
                sql.AppendLine(" ' ' AS KEY" & CStr(i) & "_CD, ")
            Else
                sql.AppendLine(" " & keyCdSQL & " AS KEY" & CStr(i) & "_CD, ")
            End If
            If keyNmSQL = "" Then
                sql.AppendLine(" ' ' AS KEY" & CStr(i) & "_NM, ")
            Else
                sql.AppendLine(" " & keyNmSQL & " AS KEY" & CStr(i) & "_NM, ")
            End If
        Next
        sql.AppendLine(" (B.SUR) AS SUR, ")
        ' The amount rules match GetData: with ZeiKomi, DenUti headers keep KIN and the others use
        ' the tax-excluded amount plus IKKATUZEI; without it both amounts are tax-excluded.
        If m_Joken.ZeiKomi Then
            '税込の場合のSQL
            sql.AppendLine("CASE H.TAX_PROC_FL WHEN " & FKDef.genmTaxProcFl.DenUti & " THEN B.KIN ELSE (B.ZEIOFF+B.IKKATUZEI) END AS NORMAL_KIN,")
            sql.AppendLine("CASE H.TAX_PROC_FL WHEN " & FKDef.genmTaxProcFl.DenUti & " THEN B.KIHON_KIN ELSE (B.KIHON_ZEIOFF+B.KIHON_IKKATUZEI) END AS KIHON_KIN,")
        Else
            sql.AppendLine(" (B.ZEIOFF) AS NORMAL_KIN, ")
            sql.AppendLine(" (B.KIHON_ZEIOFF) AS KIHON_KIN, ")
        End If
        ' ZEIOFF and GENKA include the basic-charge parts, so the margin computed in SetOtherValue
        ' covers both; SetOtherValue removes these two columns after use.
        sql.AppendLine(" (B.ZEIOFF + B.KIHON_ZEIOFF) AS ZEIOFF, ")
        sql.AppendLine(" (B.GENKA + B.KIHON_GENKA) AS GENKA ")
        sql.AppendLine("FROM ")
        '結合定義を取得
        sql.Append(MakeJoinTblSQL())
        '抽出条件文字列を取得
        sql.Append("WHERE " & MakeJokenSQL())
        '会社コード
        sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Grouping happens outside the derived table A so that GROUP BY can name the KEYn aliases.
        sql.AppendLine(") AS A ")
        ' Names are grouped along with codes, so two rows with the same code but different names
        ' stay in separate groups.
        sql.AppendLine("GROUP BY KEY1_CD, KEY1_NM, KEY2_CD, KEY2_NM, KEY3_CD, KEY3_NM ")
        sql.AppendLine("ORDER BY KEY1_CD ASC, KEY2_CD ASC, KEY3_CD ASC ")
        MakeGokeiSQL = sql.ToString

    End Function
    ''' <summary>
    ''' DataTableに以下のセット処理を行い、DataTableを再構築する
    ''' １．文字の修正
    ''' ２．項目の追加
    ''' ３．小計行、中計行の追加
    ''' </summary>
    ''' <param name="PO_dt">再構築するDataTable</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:エラー</returns>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' Walks the grouped rows in order: it converts date key codes, adds ARARI and ARARI_RITU,
        ' and inserts subtotal rows where keys change, then appends the final subtotals and a
        ' grand total. Key1Gokei accumulates per KEY1/KEY2 pair (used when Key(3) is set),
        ' Key2Gokei per KEY1 (used when Key(2) is set), and Key3Gokei over every row.
        Dim newRow As DataRow
        Dim iRtn As Integer = -255
        Try
            ' All three start with empty keys and zero sums. On the first row line is 0, so no
            ' subtotal is inserted there even though its keys differ.
            Dim Key3Gokei As New GoukeiStruct
            Dim Key2Gokei As New GoukeiStruct
            Dim Key1Gokei As New GoukeiStruct
            Key3Gokei.Initialize()
            Key2Gokei.Initialize()
            Key1Gokei.Initialize("", "", "", "", "", "")
            '粗利項目の追加
            PO_dt.Columns.Add("ARARI", System.Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("ARARI_RITU", System.Type.GetType("System.String"))
            Dim line As Integer = 0
            ' A While loop is used because Rows.Count grows as subtotal rows are inserted; line
            ' always points at the next detail row to process.
            While line < PO_dt.Rows.Count
                newRow = PO_dt.Rows(line)
                '日付の日付フォーマット変換
                For i As Integer = 1 To 3
                    If m_Joken.Key(i) = "見積日" Or _
                    m_Joken.Key(i) = "開始日" Or _
                        m_Joken.Key(i) = "配達日" Or _
                        m_Joken.Key(i) = "返却予定日" Then
                        If newRow("KEY" & CStr(i) & "_CD").ToString.Trim = "" Then
                            newRow("KEY" & CStr(i) & "_CD") = " "
                        Else
                            newRow("KEY" & CStr(i) & "_CD") = _
                                 Com06.Com06_DayFmt(Com06.Com06_99toDD(newRow("KEY" & CStr(i) & "_CD").ToString))
                        End If

                    End If
                Next
                '粗利、粗利率設定
                newRow("ARARI") = CDec(newRow("ZEIOFF")) - CDec(newRow("GENKA"))
                newRow("ARARI_RITU") = CalcArariRituStr(CDec(newRow("ZEIOFF")), CDec((newRow("GENKA"))))

                '中計、小計項目の集計
                If m_Joken.Key(3) <> "" Then
                    If CStr(newRow("KEY1_CD")) <> Key1Gokei.Key1Cd Or _
                    CStr(newRow("KEY2_CD")) <> Key1Gokei.Key2Cd Then
                        '2行目以降なら小計行挿入
                        If line <> 0 Then
                            Dim syoukeiRow As DataRow = PO_dt.NewRow
                            Key1Gokei.SetDataRow(2, syoukeiRow)
                            PO_dt.Rows.InsertAt(syoukeiRow, line)
                            '変わった現在行に戻す
                            line += 1
                        End If
                        Key1Gokei.Initialize(CStr(newRow("KEY1_CD")), CStr(newRow("KEY1_NM")), CStr(newRow("KEY2_CD")), CStr(newRow("KEY2_NM")), "", "")
                    End If
                    Key1Gokei.SetValueFromDataRow(newRow)
                End If
                ' KEY1-level break, checked after the pair level so that its subtotal lands after
                ' the pair subtotal of the same group. Only KEY1 is compared, and the new group's
                ' KEY2 code and name are left empty.
                If m_Joken.Key(2) <> "" Then
                    If CStr(newRow("KEY1_CD")) <> Key2Gokei.Key1Cd Then
                        '2行目以降なら中計行挿入
                        If line <> 0 Then
                            Dim cyuukeiRow As DataRow = PO_dt.NewRow
                            Key2Gokei.SetDataRow(1, cyuukeiRow)
                            PO_dt.Rows.InsertAt(cyuukeiRow, line)
                            '変わった現在行に戻す
                            line += 1
                        End If
                        Key2Gokei.Initialize(CStr(newRow("KEY1_CD")), CStr(newRow("KEY1_NM")), "", "", "", "")
                    End If
                    Key2Gokei.SetValueFromDataRow(newRow)
                End If
                ' Key3Gokei sees every detail row and is never reset, so it holds the grand total.
                Key3Gokei.SetValueFromDataRow(newRow)
                ' Moves past the current detail row; the increments above have already skipped any
                ' inserted subtotal rows.
                line += 1

                ' Progress is reported against the current row count, which includes inserted
                ' subtotals, so the bar's maximum grows during the walk. DoEvents lets the form
                ' process a cancel click.
                MDL_LU03_Main.m_frmSyori.SetBarValue(PO_dt.Rows.Count, 0, line)
                Application.DoEvents()

                ' Cancelling sets the message and jumps out with iRtn still -255; the Finally
                ' block then shows the message.
                If MDL_LU03_Main.m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If

            End While

            '不要列削除
            PO_dt.Columns.Remove("ZEIOFF")
            ' ZEIOFF and GENKA are removed before the closing rows are added, because the Rows.Add
            ' calls below pass values by position. They expect the column order KEY_KEI_FL,
            ' KEY1_CD to KEY3_NM, SUR, NORMAL_KIN, KIHON_KIN, TARGET_KIN, ARARI, ARARI_RITU.
            PO_dt.Columns.Remove("GENKA")

            '中計、小計の出力処理
            If m_Joken.Key(3) <> "" Then
                ' Closes the last KEY1/KEY2 pair with 計 in KEY2_NM and empty KEY3 columns,
                ' matching what SetDataRow(2) writes.
                PO_dt.Rows.Add(1, Key1Gokei.Key1Cd, Key1Gokei.Key1Nm, Key1Gokei.Key2Cd, "計", "", "", Key1Gokei.Sur, Key1Gokei.NormalKin, Key1Gokei.KihonKin, _
                                  Key1Gokei.Kin, Key1Gokei.Zeioff - Key1Gokei.Genka, CalcArariRituStr(Key1Gokei.Zeioff, Key1Gokei.Genka))
            End If
            If m_Joken.Key(2) <> "" Then
                ' Closes the last KEY1 group with 計 in KEY1_NM, as SetDataRow(1) does.
                PO_dt.Rows.Add(1, Key2Gokei.Key1Cd, "計", "", "", "", "", Key2Gokei.Sur, Key2Gokei.NormalKin, Key2Gokei.KihonKin, _
                                  Key2Gokei.Kin, Key2Gokei.Zeioff - Key2Gokei.Genka, CalcArariRituStr(Key2Gokei.Zeioff, Key2Gokei.Genka))
            End If
            ' Unlike the subtotals, the grand total row carries KEY_KEI_FL 0. It puts ＊,
            ' gstrKaiRyk and 計＊ together into KEY1_CD and leaves every other key column empty.
            PO_dt.Rows.Add(0, "＊" & gstrKaiRyk & "計＊", "", "", "", "", "", Key3Gokei.Sur, Key3Gokei.NormalKin, Key3Gokei.KihonKin, Key3Gokei.Kin, _
                              Key3Gokei.Zeioff - Key3Gokei.Genka, CalcArariRituStr(Key3Gokei.Zeioff, Key3Gokei.Genka))
            iRtn = 0
        Catch ex As Exception
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        Finally
            'エラーメッセージがセットされていたら表示
            If PO_ErrMsg <> "" Then
                ' Every error path, including cancellation and exceptions, is shown to the user
                ' here. The caller passes PO_ErrMsg in cleared, so a non-empty value means this
                ' call set it.
                MessageBox.Show(PO_ErrMsg, "見積明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
' GoTo leaves the Try, so the Finally block has already run when execution arrives here.
Exit_Function:
        SetOtherValue = iRtn
    End Function

    Private Function CalcArariRituStr(ByVal PI_Zeioff As Decimal, ByRef PI_Genka As Decimal) As String
        ' Returns the margin ratio as text ending in %. The value (PI_Zeioff - PI_Genka) /
        ' PI_Zeioff * 100 goes through Com07.COM07_RoundDecimal with 0 and the Down mode before
        ' formatting; for example, 1000 and 755 give 24.5 before rounding. A zero denominator
        ' returns an empty string instead of raising DivideByZeroException.
        If PI_Zeioff = 0 Then
            'ゼロで除算することになるためブランクとする
            CalcArariRituStr = ""
        Else
            CalcArariRituStr = _
            CStr(Com07.COM07_RoundDecimal(CDbl(((PI_Zeioff - PI_Genka) / PI_Zeioff) * 100), 0, Com07.Com07_RoundKbn.Down, False)) & "%"
        End If
    End Function

    Public Function SaveUserJoken(ByRef PI_JokenNm As String, ByRef PI_Joken As Joken, ByRef PO_ErrMsg As String) As Integer
        ' Writes every field of PI_Joken as one C15_UNYO row per key, under PG_ID LU03 and an
        ' empty TAN_CD, using keys of the form JokenN_Field; with condition number 3 the first
        ' sort key is stored as Joken3_Key1. Booleans are stored as 1 or 0 and header cells as
        ' comma-joined IDs. Returns 0 only after every row is written; the first failing row stops
        ' the loop, and earlier rows stay written.
        Dim iUpdCnt As Integer
        Dim iRtn As Integer = -255
        Dim iSts As Integer
        Dim sql As New System.Text.StringBuilder
        Dim lockSql As New System.Text.StringBuilder
        Dim dErr As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        ' keyList, keyNmList and valList are parallel: each Add to one needs a matching Add to the
        ' other two, because the write loop pairs them by index.
        Dim keyList As New List(Of String)
        Dim keyNmList As New List(Of String)
        Dim valList As New List(Of String)
        '条件ID
        Dim iJokenID As Integer = 0

        Try

            'DBから既存の条件名をさがし、条件番号を見つける。なければ新条件番号を取得。
            iSts = FK12_Joken.GetJokenNo(PI_JokenNm, iJokenID, PO_ErrMsg)
            If iSts < 0 Then
                GoTo Exit_Function
            ElseIf iSts = 15 Then               'すでにクリアされている場合
                iSts = FK12_Joken.GetNewJokenNo(iJokenID, PO_ErrMsg)
                If iSts < 0 Then
                    GoTo Exit_Function
                End If
            End If
            ' Every key for this condition set starts with this prefix, which SetUserJoken
            ' rebuilds the same way to find the keys.
            Dim pre As String = "Joken" & CStr(iJokenID) & "_"

            'C15_UNYOをロック
            lockSql.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            ' UPDLOCK takes update locks on the LU03 rows that the loop below changes. Such locks
            ' last only until the surrounding transaction ends, and this method does not begin one
            ' itself.
            lockSql.AppendLine(" TAN_CD = '' AND ")
            lockSql.AppendLine(" PG_ID = 'LU03' AND ")
            lockSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ds = New DataSet
            dErr = gcnnMain.ExecuteAdapter(lockSql.ToString, ds, "")
            If dErr < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                GoTo Exit_Function
            End If
            ' The locking result set itself is not used, so it is disposed at once.
            ds.Dispose()
            ds = Nothing


            keyList.Add(pre & "JokenNm")
            keyNmList.Add("条件名")
            valList.Add(PI_Joken.JokenNm)

            ' Starts at 1 because Key(0) is unused; Initialize creates four slots and only 1 to 3
            ' hold sort keys.
            For i = 1 To PI_Joken.Key.Length - 1
                keyList.Add(pre & "Key" & CStr(i))
                keyNmList.Add("並べ替え順" & CStr(i))
                valList.Add(PI_Joken.Key(i))
            Next
            ' GokeiOn is saved from index 0, all four slots.
            For i = 0 To PI_Joken.GokeiOn.Length - 1
                keyList.Add(pre & "GokeiOn" & CStr(i))
                keyNmList.Add("合計行表示" & CStr(i))
                If PI_Joken.GokeiOn(i) = True Then
                    valList.Add("1")
                Else
                    valList.Add("0")
                End If
            Next
            keyList.Add(pre & "SyukeiGokei")
            keyNmList.Add("集計タイプ")
            If PI_Joken.SyukeiGokei Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If


            keyList.Add(pre & "LineCount")
            keyNmList.Add("出力形式")
            ' Integers are stored in their default text form; SetUserJoken reads them back with
            ' CInt.
            valList.Add(PI_Joken.LineCount.ToString)

            keyList.Add(pre & "MeisaiLoss")
            keyNmList.Add("失注行表示")
            If PI_Joken.MeisaiLoss Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "MeisaiKei")
            keyNmList.Add("小計中計行表示")
            If PI_Joken.MeisaiKei Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "JyuRelay_Ari")
            keyNmList.Add("受注リレー　あり")
            If PI_Joken.JyuRelay_Ari Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "JyuRelay_Nasi")
            keyNmList.Add("受注リレー　なし")
            If PI_Joken.JyuRelay_Nasi Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "ZeiKomi")
            keyNmList.Add("税込み")
            If PI_Joken.ZeiKomi Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            ' Always written as 1; SetUserJoken does not read it back.
            keyList.Add(pre & "ReadKihon")
            keyNmList.Add("取得　基本料")
            valList.Add("1")

            keyList.Add(pre & "Rental")
            keyNmList.Add("取得　レンタル品")
            If PI_Joken.Rental Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "Hanbai")
            keyNmList.Add("取得　販売品")
            If PI_Joken.Hanbai Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "Hyoji_1")
            keyNmList.Add("表示項目１行目")
            ' Stores each cell's ID followed by a comma, so 見積No and 見積日 become 見積No,見積日, and a
            ' blank placeholder cell adds an empty piece between commas. SetUserJoken drops only
            ' the final empty piece, so placeholders survive; an ID containing a comma would split
            ' into two cells on reload.
            Dim Valstr As String = ""
            For i = 0 To PI_Joken.Hyoji_1.Count - 1
                Valstr &= PI_Joken.Hyoji_1(i).ID & ","
            Next
            valList.Add(Valstr)

            keyList.Add(pre & "Hyoji_2")
            keyNmList.Add("表示項目２行目")
            ' Hyoji_2 is encoded the same way; the one-row presets leave it empty, so it is stored
            ' as an empty string.
            Valstr = ""
            For i = 0 To PI_Joken.Hyoji_2.Count - 1
                Valstr &= PI_Joken.Hyoji_2(i).ID & ","
            Next
            valList.Add(Valstr)

            keyList.Add(pre & "MitStateKari")
            keyNmList.Add("状況_仮見積")
            If PI_Joken.MitStateKari Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "MitStateMitumori")
            keyNmList.Add("状況_見積")
            If PI_Joken.MitStateMitumori Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "MitStateSittyu")
            keyNmList.Add("状況_失注")
            If PI_Joken.MitStateSittyu Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "MitNoFr")
            keyNmList.Add("見積NoFrom")
            valList.Add(PI_Joken.MitNoFr)

            keyList.Add(pre & "MitNoTo")
            keyNmList.Add("見積NoTo")
            valList.Add(PI_Joken.MitNoTo)

            keyList.Add(pre & "JigyouCd")
            keyNmList.Add("事業所")
            valList.Add(PI_Joken.JigyouCd)

            keyList.Add(pre & "BukaCd")
            keyNmList.Add("部課")
            valList.Add(PI_Joken.BukaCd)

            keyList.Add(pre & "TanCd")
            keyNmList.Add("担当者")
            valList.Add(PI_Joken.TanCd)

            keyList.Add(pre & "TokskCdFr")
            keyNmList.Add("得意先From")
            valList.Add(PI_Joken.TokskCdFr)

            keyList.Add(pre & "TokskCdTo")
            keyNmList.Add("得意先To")
            valList.Add(PI_Joken.TokskCdTo)

            keyList.Add(pre & "GenbaNm_Like")
            keyNmList.Add("現場名")
            valList.Add(PI_Joken.GenbaNm_Like)


            keyList.Add(pre & "HaitKbn")
            keyNmList.Add("配達区分コード")
            valList.Add(PI_Joken.HaitKbn)

            keyList.Add(pre & "HenkKbn")
            keyNmList.Add("返却区分コード")
            valList.Add(PI_Joken.HenkKbn)

            keyList.Add(pre & "Gotantou_Like")
            keyNmList.Add("先方担当者")
            valList.Add(PI_Joken.Gotantou_Like)

            keyList.Add(pre & "TokskTno_Like")
            keyNmList.Add("先方注文No")
            valList.Add(PI_Joken.TokskTno_Like)

            keyList.Add(pre & "Kenmei_Like")
            keyNmList.Add("件名")
            valList.Add(PI_Joken.Kenmei_Like)

            keyList.Add(pre & "Tekiyou_Like")
            keyNmList.Add("摘要")
            valList.Add(PI_Joken.Tekiyou_Like)

            keyList.Add(pre & "Memo_Like")
            keyNmList.Add("メモ")
            valList.Add(PI_Joken.Memo_Like)

            keyList.Add(pre & "TorihikiNm_Like")
            keyNmList.Add("取引方法")
            valList.Add(PI_Joken.TorihikiNm_Like)

            keyList.Add(pre & "YukokigenNm_Like")
            keyNmList.Add("有効期限")
            valList.Add(PI_Joken.YukokigenNm_Like)

            keyList.Add(pre & "InpmanCd")
            keyNmList.Add("入力者")
            valList.Add(PI_Joken.InpmanCd)

            keyList.Add(pre & "ChgYmdFr")
            keyNmList.Add("更新日From")
            valList.Add(PI_Joken.ChgYmdFr)

            keyList.Add(pre & "ChgYmdTo")
            keyNmList.Add("更新日To")
            valList.Add(PI_Joken.ChgYmdTo)

            keyList.Add(pre & "NyukojiChk")
            keyNmList.Add("保証請求区分_入庫時")
            If PI_Joken.NyukojiChk Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "SyukkojiChk")
            keyNmList.Add("保証請求区分_出庫時")
            If PI_Joken.SyukkojiChk Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If
            keyList.Add(pre & "MukouCk")
            keyNmList.Add("保証請求区分_無効")
            If PI_Joken.MukouCk Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "DenkuCd")
            keyNmList.Add("伝区")
            valList.Add(PI_Joken.DenkuCd)

            keyList.Add(pre & "SoukoCd")
            keyNmList.Add("倉庫")
            valList.Add(PI_Joken.SoukoCd)

            keyList.Add(pre & "HinCdFr")
            keyNmList.Add("商品From")
            valList.Add(PI_Joken.HinCdFr)

            keyList.Add(pre & "HinCdTo")
            keyNmList.Add("商品To")
            valList.Add(PI_Joken.HinCdTo)

            keyList.Add(pre & "Hinmei_Like")
            keyNmList.Add("品名")
            valList.Add(PI_Joken.Hinmei_Like)

            keyList.Add(pre & "HinNm2_Like")
            keyNmList.Add("規格・型番")
            valList.Add(PI_Joken.HinNm2_Like)

            keyList.Add(pre & "HinSyuCd1")
            keyNmList.Add("商品種別1")
            valList.Add(PI_Joken.HinSyuCd1)

            keyList.Add(pre & "HinSyuCd2")
            keyNmList.Add("商品種別2")
            valList.Add(PI_Joken.HinSyuCd2)

            keyList.Add(pre & "HinSyuCd3")
            keyNmList.Add("商品種別3")
            valList.Add(PI_Joken.HinSyuCd3)

            keyList.Add(pre & "SurFr")
            keyNmList.Add("数量From")
            valList.Add(PI_Joken.SurFr)

            keyList.Add(pre & "SurTo")
            keyNmList.Add("数量To")
            valList.Add(PI_Joken.SurTo)

            keyList.Add(pre & "HenkYmdFr")
            keyNmList.Add("返却予定日From")
            valList.Add(PI_Joken.HenkYmdFr)

            keyList.Add(pre & "HenkYmdTo")
            keyNmList.Add("返却予定日To")
            valList.Add(PI_Joken.HenkYmdTo)

            keyList.Add(pre & "HosyonisuFr")
            keyNmList.Add("保証日数From")
            valList.Add(PI_Joken.HosyonisuFr)

            keyList.Add(pre & "HosyonisuTo")
            keyNmList.Add("保証日数To")
            valList.Add(PI_Joken.HosyonisuTo)

            keyList.Add(pre & "TankaFr")
            keyNmList.Add("単価From")
            valList.Add(PI_Joken.TankaFr)

            keyList.Add(pre & "TankaTo")
            keyNmList.Add("単価To")
            valList.Add(PI_Joken.TankaTo)

            keyList.Add(pre & "KinFr")
            keyNmList.Add("金額From")
            valList.Add(PI_Joken.KinFr)

            keyList.Add(pre & "KinTo")
            keyNmList.Add("金額To")
            valList.Add(PI_Joken.KinTo)

            keyList.Add(pre & "SirskCd")
            keyNmList.Add("仕入先")
            valList.Add(PI_Joken.SirskCd)

            keyList.Add(pre & "Bikou_Like")
            keyNmList.Add("備考")
            valList.Add(PI_Joken.Bikou_Like)

            keyList.Add(pre & "Mark")
            keyNmList.Add("マーク")
            valList.Add(PI_Joken.Mark)

            keyList.Add(pre & "TokskKbn1")
            keyNmList.Add("得意先区分１")
            valList.Add(PI_Joken.TokskKbn1)

            keyList.Add(pre & "TokskKbn2")
            keyNmList.Add("得意先区分２")
            valList.Add(PI_Joken.TokskKbn2)

            keyList.Add(pre & "TokskKbn3")
            keyNmList.Add("得意先区分３")
            valList.Add(PI_Joken.TokskKbn3)

            keyList.Add(pre & "TokskKbn4")
            keyNmList.Add("得意先区分４")
            valList.Add(PI_Joken.TokskKbn4)

            keyList.Add(pre & "TokskKbn5")
            keyNmList.Add("得意先区分５")
            valList.Add(PI_Joken.TokskKbn5)

            keyList.Add(pre & "TokskBnrCd")
            keyNmList.Add("得意先分類")
            valList.Add(PI_Joken.TokskBnrCd)

            keyList.Add(pre & "TokskSime")
            keyNmList.Add("得意先締日")
            valList.Add(PI_Joken.TokskSime)

            keyList.Add(pre & "TokJigyouCd")
            keyNmList.Add("得意先事業所")
            valList.Add(PI_Joken.TokJigyouCd)

            keyList.Add(pre & "TokBukaCd")
            keyNmList.Add("得意先部課")
            valList.Add(PI_Joken.TokBukaCd)

            keyList.Add(pre & "TokTanCd")
            keyNmList.Add("得意先担当者")
            valList.Add(PI_Joken.TokTanCd)

            keyList.Add(pre & "HinKbn1")
            keyNmList.Add("商品区分１")
            valList.Add(PI_Joken.HinKbn1)

            keyList.Add(pre & "HinKbn2")
            keyNmList.Add("商品区分２")
            valList.Add(PI_Joken.HinKbn2)

            keyList.Add(pre & "HinKbn3")
            keyNmList.Add("商品区分３")
            valList.Add(PI_Joken.HinKbn3)

            keyList.Add(pre & "HinKbn4")
            keyNmList.Add("商品区分４")
            valList.Add(PI_Joken.HinKbn4)

            keyList.Add(pre & "HinKbn5")
            keyNmList.Add("商品区分５")
            valList.Add(PI_Joken.HinKbn5)

            keyList.Add(pre & "HinBnrCd1")
            keyNmList.Add("商品分類１")
            valList.Add(PI_Joken.HinBnrCd1)

            keyList.Add(pre & "HinBnrCd2")
            keyNmList.Add("商品分類２")
            valList.Add(PI_Joken.HinBnrCd2)

            keyList.Add(pre & "HinBnrCd3")
            keyNmList.Add("商品分類３")
            valList.Add(PI_Joken.HinBnrCd3)

            keyList.Add(pre & "KaiPage")
            keyNmList.Add("並べ替え1改ﾍﾟｰｼﾞ")
            If PI_Joken.KaiPage Then
                valList.Add("1")
            Else
                valList.Add("0")
            End If

            keyList.Add(pre & "DesignSheetNm")
            keyNmList.Add("デザインシート名")
            valList.Add(PI_Joken.DesignSheetNm)

            keyList.Add(pre & "PageRowCount")
            keyNmList.Add("１ﾍﾟｰｼﾞ行数")
            valList.Add(PI_Joken.PageRowCount.ToString)

            keyList.Add(pre & "DataStartLine")
            keyNmList.Add("データ開始行")
            valList.Add(PI_Joken.DataStartLine.ToString)

            ' For each key an UPDATE is tried first; if that statement succeeds but the update
            ' count is not 1, the same key is inserted instead. MNT_YMD comes from
            ' gcnnMain.GetSvrTime for each statement, not once for the batch.
            For i = 0 To keyList.Count - 1
                ' Setting Length to 0 reuses the builder for the next statement.
                sql.Length = 0
                'レコードがあればUpdate
                sql.AppendLine("UPDATE C15_UNYO SET ")
                sql.AppendLine(" KEY_NM = '" & keyNmList(i) & "', ")
                ' Values are written as N-prefixed literals with quotes doubled, so Japanese text
                ' and apostrophes in user-entered filters survive the round trip.
                sql.AppendLine(" UNYO_VAL = N'" & EscapeSql(valList(i)) & "', ")
                sql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
                sql.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
                ' CNTER is incremented on each update; the INSERT path does not set it.
                sql.AppendLine(" CNTER = CNTER+1 ")
                '条件
                sql.AppendLine("WHERE ")
                sql.AppendLine(" UNYO_KEY = '" & keyList(i) & "' AND ")
                sql.AppendLine(" TAN_CD = '' AND ")
                sql.AppendLine(" PG_ID = 'LU03' AND ")
                sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                dErr = gcnnMain.RunSql(sql.ToString, iUpdCnt)

                ' If the UPDATE itself fails, the ElseIf branch stops with the update message, and
                ' a failed INSERT stops with the add message; either way iRtn stays -255.
                If dErr = Com01Def.Com01Err.Ok And Not (iUpdCnt = 1) Then
                    'データが更新されていない場合はinsert実行
                    sql.Length = 0
                    sql.AppendLine("INSERT INTO C15_UNYO ")
                    sql.AppendLine("(")
                    sql.AppendLine(" KAISYA_CD, PG_ID, ")
                    sql.AppendLine(" UNYO_KEY, ")
                    sql.AppendLine(" KEY_NM, ")
                    sql.AppendLine(" UNYO_VAL, ")
                    sql.AppendLine(" TRK_YMD, ")
                    sql.AppendLine(" MNT_YMD, ")
                    sql.AppendLine(" INPMAN ")
                    sql.AppendLine(") VALUES ( ")
                    sql.AppendLine("'" & gstrKaiCd & "', 'LU03', ")
                    sql.AppendLine("'" & keyList(i) & "', ")
                    sql.AppendLine("'" & keyNmList(i) & "', ")
                    sql.AppendLine("N'" & EscapeSql(valList(i)) & "', ")
                    sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
                    sql.AppendLine("'" & gstrInpMan & "' ")
                    sql.AppendLine(")")
                    dErr = gcnnMain.RunSql(sql.ToString, 0)
                    If dErr <> 0 Then
                        PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                        GoTo Exit_Function
                    End If
                ElseIf dErr <> 0 Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    GoTo Exit_Function
                End If

            Next

            iRtn = 0
        Catch ex As Exception

            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name

        End Try

' Return point for both failures and success; iRtn is 0 only when all keys were written.
Exit_Function:
        SaveUserJoken = iRtn
    End Function

    ''' <summary>
    ''' ユーザー指定の条件をセットする
    ''' </summary>
    ''' <param name="PI_JokenNm">呼び出しデフォルト条件名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 成功：0
    ''' 対象データなし：15
    ''' エラー：0以外
    ''' </returns>
    Public Function SetUserJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Loads the condition set named PI_JokenNm into the shared m_Joken, starting from
        ' Initialize defaults, so any key missing from C15_UNYO keeps its default. Returns 15 when
        ' ReadUserJoken reports no rows (after resetting m_Joken), and -255 on errors, including a
        ' deleted name.
        Dim iRtn As Integer = -255
        Dim iSts As Integer
        '条件ID
        Dim iJokenID As Integer
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        Dim KeyPre As String

        Try
            PO_ErrMsg = ""

            'DBから既存の条件名をさがし、条件番号を見つける。
            iSts = FK12_Joken.GetJokenNo(PI_JokenNm, iJokenID, PO_ErrMsg)
            ' Unlike SaveUserJoken, status 15 here means the name cannot be loaded, so it is
            ' reported as an error instead of creating a new number.
            If iSts < 0 Then
                GoTo Exit_Function
            ElseIf iSts = 15 Then               'すでにクリアされている場合
                PO_ErrMsg = "指定した条件は削除されています"
                GoTo Exit_Function
            End If

            ' Built exactly as in SaveUserJoken, so the same keys are looked up.
            KeyPre = "Joken" & CStr(iJokenID) & "_"

            ds = New DataSet
            '運用設定よりユーザー条件を読みこみ
            iSts = FK12_Joken.ReadUserJoken(KeyPre, ds, PO_ErrMsg)
            If iSts < 0 Then
                GoTo Exit_Function

            ElseIf iSts = 15 Then               'すでにクリアされている場合
                ' With no saved rows, m_Joken is reset to defaults and 15 is returned, so the
                ' caller can tell this case apart from errors.
                MDL_LU03_Main.m_Joken.Initialize()
                iRtn = 15
                GoTo Exit_Function

            End If
            '検索用キー設定
            dt = ds.Tables(0)
            ' A primary key on UNYO_KEY enables Rows.Find; setting it throws if two rows share a
            ' key, and the Catch turns that into an error.
            dt.PrimaryKey = New DataColumn() {dt.Columns("UNYO_KEY")}

            With MDL_LU03_Main.m_Joken
                ' Resetting first also recreates the Hyoji lists, so AddHyoji below appends to
                ' empty lists instead of adding to cells from an earlier load.
                .Initialize()
                '条件名
                dr = dt.Rows.Find(KeyPre & "JokenNm")
                If Not dr Is Nothing Then
                    .JokenNm = CStr(dr!UNYO_VAL)
                End If
                For i = 1 To .Key.Length - 1
                    dr = dt.Rows.Find(KeyPre & "Key" & CStr(i))
                    If Not dr Is Nothing Then
                        .Key(i) = CStr(dr!UNYO_VAL)
                    End If

                Next
                For i = 0 To .GokeiOn.Length - 1
                    dr = dt.Rows.Find(KeyPre & "GokeiOn" & CStr(i))
                    If Not dr Is Nothing Then
                        ' Only the exact text 1 gives True; any other stored value, including an
                        ' empty one, gives False.
                        If CStr(dr!UNYO_VAL) = "1" Then .GokeiOn(i) = True Else .GokeiOn(i) = False
                    End If
                Next
                dr = dt.Rows.Find(KeyPre & "SyukeiGokei")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .SyukeiGokei = True Else .SyukeiGokei = False
                End If
                dr = dt.Rows.Find(KeyPre & "LineCount")
                If Not dr Is Nothing Then
                    ' CInt throws for non-numeric text, which ends the load in the Catch with
                    ' m_Joken only partly filled.
                    .LineCount = CInt(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "MeisaiLoss")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .MeisaiLoss = True Else .MeisaiLoss = False
                End If
                dr = dt.Rows.Find(KeyPre & "MeisaiKei")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .MeisaiKei = True Else .MeisaiKei = False
                End If
                dr = dt.Rows.Find(KeyPre & "JyuRelay_Ari")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .JyuRelay_Ari = True Else .JyuRelay_Ari = False
                End If
                dr = dt.Rows.Find(KeyPre & "JyuRelay_Nasi")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .JyuRelay_Nasi = True Else .JyuRelay_Nasi = False
                End If
                dr = dt.Rows.Find(KeyPre & "ZeiKomi")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .ZeiKomi = True Else .ZeiKomi = False
                End If
                dr = dt.Rows.Find(KeyPre & "Rental")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .Rental = True Else .Rental = False
                End If
                dr = dt.Rows.Find(KeyPre & "Hanbai")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .Hanbai = True Else .Hanbai = False
                End If
                dr = dt.Rows.Find(KeyPre & "Hyoji_1")
                If Not dr Is Nothing Then
                    ' StringSplitOptions.None keeps empty pieces, so placeholder cells between
                    ' commas come back as MakeCellDef(""). Only a last empty piece, from the
                    ' trailing comma, is skipped. Example: 見積No,,品名, splits into 見積No, empty, 品名,
                    ' empty and loads three cells, the middle one blank.
                    Dim strSpt() As String = CStr(dr!UNYO_VAL).Split(New String() {","}, StringSplitOptions.None)
                    For i = 0 To strSpt.Length - 1
                        If i = strSpt.Length - 1 And strSpt(i) = "" Then
                            Exit For
                        End If
                        ' MakeCellDef rebuilds each cell from its ID, so widths and SQL come from
                        ' the current definitions, not from stored values. An unknown ID shows a
                        ' message and yields a cell without SQL.
                        .AddHyoji(1, MakeCellDef(strSpt(i)))
                    Next
                End If
                dr = dt.Rows.Find(KeyPre & "Hyoji_2")
                If Not dr Is Nothing Then
                    Dim strSpt() As String = CStr(dr!UNYO_VAL).Split(New String() {","}, StringSplitOptions.None)
                    For i = 0 To strSpt.Length - 1
                        If i = strSpt.Length - 1 And strSpt(i) = "" Then
                            Exit For
                        End If
                        ' Cells go to the second row; AddHyoji numbers them from 0 in the order
                        ' they are read.
                        .AddHyoji(2, MakeCellDef(strSpt(i)))
                    Next
                End If
                dr = dt.Rows.Find(KeyPre & "MitStateKari")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .MitStateKari = True Else .MitStateKari = False
                End If
                dr = dt.Rows.Find(KeyPre & "MitStateMitumori")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .MitStateMitumori = True Else .MitStateMitumori = False
                End If
                dr = dt.Rows.Find(KeyPre & "MitStateSittyu")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .MitStateSittyu = True Else .MitStateSittyu = False
                End If
                dr = dt.Rows.Find(KeyPre & "MitNoFr")
                If Not dr Is Nothing Then
                    .MitNoFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "MitNoTo")
                If Not dr Is Nothing Then
                    .MitNoTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "JigyouCd")
                If Not dr Is Nothing Then
                    .JigyouCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "BukaCd")
                If Not dr Is Nothing Then
                    .BukaCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TanCd")
                If Not dr Is Nothing Then
                    .TanCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskCdFr")
                If Not dr Is Nothing Then
                    .TokskCdFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskCdTo")
                If Not dr Is Nothing Then
                    .TokskCdTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "GenbaNm_Like")
                If Not dr Is Nothing Then
                    .GenbaNm_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HaitKbn")
                If Not dr Is Nothing Then
                    .HaitKbn = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HenkKbn")
                If Not dr Is Nothing Then
                    .HenkKbn = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Gotantou_Like")
                If Not dr Is Nothing Then
                    .Gotantou_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskTno_Like")
                If Not dr Is Nothing Then
                    .TokskTno_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Kenmei_Like")
                If Not dr Is Nothing Then
                    .Kenmei_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Tekiyou_Like")
                If Not dr Is Nothing Then
                    .Tekiyou_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Memo_Like")
                If Not dr Is Nothing Then
                    .Memo_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TorihikiNm_Like")
                If Not dr Is Nothing Then
                    .TorihikiNm_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "YukokigenNm_Like")
                If Not dr Is Nothing Then
                    .YukokigenNm_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "InpmanCd")
                If Not dr Is Nothing Then
                    .InpmanCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "ChgYmdFr")
                If Not dr Is Nothing Then
                    .ChgYmdFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "ChgYmdTo")
                If Not dr Is Nothing Then
                    .ChgYmdTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "NyukojiChk ")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .NyukojiChk = True Else .NyukojiChk = False
                End If
                dr = dt.Rows.Find(KeyPre & "SyukkojiChk ")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .SyukkojiChk = True Else .SyukkojiChk = False
                End If
                dr = dt.Rows.Find(KeyPre & "MukouCk ")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .MukouCk = True Else .MukouCk = False
                End If
                dr = dt.Rows.Find(KeyPre & "DenkuCd")
                If Not dr Is Nothing Then
                    .DenkuCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "SoukoCd")
                If Not dr Is Nothing Then
                    .SoukoCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinCdFr")
                If Not dr Is Nothing Then
                    .HinCdFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinCdTo")
                If Not dr Is Nothing Then
                    .HinCdTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Hinmei_Like")
                If Not dr Is Nothing Then
                    .Hinmei_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinNm2_Like")
                If Not dr Is Nothing Then
                    .HinNm2_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinSyuCd1")
                If Not dr Is Nothing Then
                    .HinSyuCd1 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinSyuCd2")
                If Not dr Is Nothing Then
                    .HinSyuCd2 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinSyuCd3")
                If Not dr Is Nothing Then
                    .HinSyuCd3 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "SurFr")
                If Not dr Is Nothing Then
                    .SurFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "SurTo")
                If Not dr Is Nothing Then
                    .SurTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HenkYmdFr")
                If Not dr Is Nothing Then
                    .HenkYmdFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HenkYmdTo")
                If Not dr Is Nothing Then
                    .HenkYmdTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HosyonisuFr")
                If Not dr Is Nothing Then
                    .HosyonisuFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HosyonisuTo")
                If Not dr Is Nothing Then
                    .HosyonisuTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TankaFr")
                If Not dr Is Nothing Then
                    .TankaFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TankaTo")
                If Not dr Is Nothing Then
                    .TankaTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "KinFr")
                If Not dr Is Nothing Then
                    .KinFr = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "KinTo")
                If Not dr Is Nothing Then
                    .KinTo = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "SirskCd")
                If Not dr Is Nothing Then
                    .SirskCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Bikou_Like")
                If Not dr Is Nothing Then
                    .Bikou_Like = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "Mark")
                If Not dr Is Nothing Then
                    .Mark = CStr(dr!UNYO_VAL)
                End If

                dr = dt.Rows.Find(KeyPre & "TokskKbn1")
                If Not dr Is Nothing Then
                    .TokskKbn1 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskKbn2")
                If Not dr Is Nothing Then
                    .TokskKbn2 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskKbn3")
                If Not dr Is Nothing Then
                    .TokskKbn3 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskKbn4")
                If Not dr Is Nothing Then
                    .TokskKbn4 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskKbn5")
                If Not dr Is Nothing Then
                    .TokskKbn5 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskBnrCd")
                If Not dr Is Nothing Then
                    .TokskBnrCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokskSime")
                If Not dr Is Nothing Then
                    .TokskSime = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokJigyouCd")
                If Not dr Is Nothing Then
                    .TokJigyouCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokBukaCd")
                If Not dr Is Nothing Then
                    .TokBukaCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "TokTanCd")
                If Not dr Is Nothing Then
                    .TokTanCd = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinKbn1")
                If Not dr Is Nothing Then
                    .HinKbn1 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinKbn2")
                If Not dr Is Nothing Then
                    .HinKbn2 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinKbn3")
                If Not dr Is Nothing Then
                    .HinKbn3 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinKbn4")
                If Not dr Is Nothing Then
                    .HinKbn4 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinKbn5")
                If Not dr Is Nothing Then
                    .HinKbn5 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinBnrCd1")
                If Not dr Is Nothing Then
                    .HinBnrCd1 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinBnrCd2")
                If Not dr Is Nothing Then
                    .HinBnrCd2 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "HinBnrCd3")
                If Not dr Is Nothing Then
                    .HinBnrCd3 = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "KaiPage")
                If Not dr Is Nothing Then
                    If CStr(dr!UNYO_VAL) = "1" Then .KaiPage = True Else .KaiPage = False
                End If
                dr = dt.Rows.Find(KeyPre & "DesignSheetNm")
                If Not dr Is Nothing Then
                    .DesignSheetNm = CStr(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "PageRowCount")
                If Not dr Is Nothing Then
                    .PageRowCount = CInt(dr!UNYO_VAL)
                End If
                dr = dt.Rows.Find(KeyPre & "DataStartLine")
                If Not dr Is Nothing Then
                    .DataStartLine = CInt(dr!UNYO_VAL)
                End If

            End With

            iRtn = 0
        Catch ex As Exception
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ' Disposal errors are swallowed so they cannot replace the result or message
                    ' of the load.
                    ds.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try
Exit_Function:

        SetUserJoken = iRtn
    End Function

    ''' <summary>
    ''' 見出し或いは並べ替え定義を連想できるIDから作成します
    ''' </summary>
    ''' <param name="PI_KoumokuID">見積項目ID</param>
    ''' <returns>CellDefタイプの見出し定義</returns>
    ''' <remarks>
    ''' 項目の並び順OK
    ''' </remarks>
    Public Function MakeCellDef(ByVal PI_KoumokuID As String) As CellDef
        ' Builds a CellDef for an item ID: ID and JpnNm default to the ID itself, fieldSQL is the
        ' select expression that GetData adds, and fieldNm is the result column to read. A few
        ' cases override JpnNm with a fixed label or a configured title.
        Dim celDef As New CellDef
        celDef.Initialize()
        celDef.ID = PI_KoumokuID
        celDef.JpnNm = PI_KoumokuID
        ' Items with an empty fieldSQL (数量, 原価, 金額, 基本料, 基本料原価, 粗利) read from the fixed columns
        ' SUR, GENKA, KIN, KIHON_KIN, KIHON_GENKA and ARARI, which GetData always selects, so
        ' their fieldNm must match those aliases.
        Select Case PI_KoumokuID
            Case "見積No"
                celDef.fieldSQL = "H.MIT_NO"
                celDef.fieldNm = "MIT_NO"
                celDef.cellType = enmCellType.RightTxt
                celDef.cellWidth = 70
            Case "税処理区分"
                ' Maps TAX_PROC_FL to a label: SeiqSoto and DenSoto get their own text, and every
                ' other value, including DenUti, is shown as 税計算なし.
                celDef.fieldSQL = "(CASE H.TAX_PROC_FL "
                celDef.fieldSQL &= " WHEN " & FKDef.genmTaxProcFl.SeiqSoto & " THEN '請求時外税' "
                celDef.fieldSQL &= " WHEN " & FKDef.genmTaxProcFl.DenSoto & " THEN '伝票毎外税' "
                celDef.fieldSQL &= " ELSE '税計算なし' END) AS TAX_PROC_FL_NM"
                celDef.fieldNm = "TAX_PROC_FL_NM"
                celDef.cellWidth = 100
            Case "見積日"
                celDef.fieldSQL = "H.DEN_YMD"
                celDef.fieldNm = "DEN_YMD"
                celDef.cellWidth = 84
                celDef.format = enmOutFormat.day
            Case "得意先ｺｰﾄﾞ"
                celDef.fieldSQL = "H.TOKSK_CD"
                celDef.fieldNm = "TOKSK_CD"
                celDef.cellWidth = 110
            Case "得意先略名"
                celDef.fieldSQL = "TK.TOKSK_RM"
                celDef.fieldNm = "TOKSK_RM"
                celDef.cellWidth = 140
            Case "得意先名１"
                celDef.fieldSQL = "H.TOKSK_NM1"
                celDef.fieldNm = "TOKSK_NM1"
                celDef.cellWidth = 200
            Case "得意先名２"
                celDef.fieldSQL = "H.TOKSK_NM2"
                celDef.fieldNm = "TOKSK_NM2"
                celDef.cellWidth = 180
            Case "現場ｺｰﾄﾞ"
                celDef.fieldSQL = "H.GENBA_CD"
                celDef.fieldNm = "GENBA_CD"
                celDef.cellWidth = 110
            Case "現場略名"
                ' Expressions wrapped in ISNULL need an AS alias so the result column carries the
                ' fieldNm name; plain column references such as H.GENBA_NM1 get that name
                ' automatically.
                celDef.fieldSQL = "IsNull(GE.GENBA_RM, '') AS GENBA_RM"
                celDef.fieldNm = "GENBA_RM"
                celDef.cellWidth = 140
            Case "現場名１"
                celDef.fieldSQL = "H.GENBA_NM1"
                celDef.fieldNm = "GENBA_NM1"
                celDef.cellWidth = 250
            Case "現場名２"
                celDef.fieldSQL = "H.GENBA_NM2"
                celDef.fieldNm = "GENBA_NM2"
                celDef.cellWidth = 180
            Case "現場〒"
                celDef.fieldSQL = "H.POST_NO"
                celDef.fieldNm = "POST_NO"
                celDef.cellWidth = 90
            Case "現場住所１"
                celDef.fieldSQL = "H.ADR1"
                celDef.fieldNm = "ADR1"
                celDef.cellWidth = 180
            Case "現場住所２"
                celDef.fieldSQL = "H.ADR2"
                celDef.fieldNm = "ADR2"
                celDef.cellWidth = 100
            Case "現場TEL"
                celDef.fieldSQL = "H.TELNO"
                celDef.fieldNm = "TELNO"
                celDef.cellWidth = 100
            Case "担当者ｺｰﾄﾞ"
                celDef.fieldSQL = "H.TAN_CD"
                celDef.fieldNm = "TAN_CD"
                celDef.cellWidth = 90
            Case "担当者名"
                celDef.fieldSQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                celDef.fieldNm = "TAN_RM"
                celDef.cellWidth = 90
            Case "事業所略名"
                celDef.fieldSQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                celDef.fieldNm = "JIGYOU_RM"
                celDef.cellWidth = 160
            Case "開始日"
                celDef.fieldSQL = "H.START_YMD"
                celDef.fieldNm = "START_YMD"
                celDef.format = enmOutFormat.day
                celDef.cellWidth = 84
            Case "配達日"
                celDef.fieldSQL = "H.HAIT_YMD"
                celDef.fieldNm = "HAIT_YMD"
                celDef.cellWidth = 84
                celDef.format = enmOutFormat.day
            Case "配達時刻"
                celDef.fieldSQL = "H.HAIT_TIME"
                celDef.fieldNm = "HAIT_TIME"
                celDef.cellWidth = 90
            Case "先方担当者"
                celDef.fieldSQL = "H.GOTANTOU"
                celDef.fieldNm = "GOTANTOU"
                celDef.cellWidth = 150
            Case "先方注文No"
                celDef.fieldSQL = "H.TOKSK_TNO"
                celDef.fieldNm = "TOKSK_TNO"
                celDef.cellWidth = 150
            Case "摘要名"
                celDef.fieldSQL = "H.TEKI_NM"
                celDef.fieldNm = "TEKI_NM"
                celDef.cellWidth = 150
            Case "件名"
                celDef.fieldSQL = "H.KENMEI"
                celDef.fieldNm = "KENMEI"
                celDef.cellWidth = 150
            Case "メモ"
                celDef.fieldSQL = "H.MEMO"
                celDef.fieldNm = "MEMO"
                celDef.cellWidth = 150
            Case "取引方法"
                celDef.fieldSQL = "H.TORIHIKI_NM"
                celDef.fieldNm = "TORIHIKI_NM"
                celDef.cellWidth = 150
            Case "有効期限"
                celDef.fieldSQL = "H.YUKOKIGEN_NM"
                celDef.fieldNm = "YUKOKIGEN_NM"
                celDef.cellWidth = 150
            Case "状況"
                celDef.fieldSQL = "CASE H.MIT_STATE WHEN " & FKDef.genmMitState.KariMitumori & " THEN '仮見積' "
                celDef.fieldSQL &= "WHEN " & FKDef.genmMitState.Mitumori & " THEN '見積' "
                celDef.fieldSQL &= "WHEN " & FKDef.genmMitState.Sittyu & " THEN '失注' ELSE '' END AS MIT_STATE_NM"
                celDef.fieldNm = "MIT_STATE_NM"
                celDef.cellWidth = 50
            Case "受注確度"
                celDef.fieldSQL = "H.JYU_KAKUDO"
                celDef.fieldNm = "JYU_KAKUDO"
                celDef.cellWidth = 90
            Case "行No"
                celDef.fieldSQL = "B.LINE_NO"
                celDef.fieldNm = "LINE_NO"
                celDef.cellType = enmCellType.RightTxt
                celDef.cellWidth = 54
            Case "失注"
                celDef.fieldSQL = "CASE B.LOSS_FL WHEN " & FKDef.genmMitLossFl.Sittyu & " THEN '失注' ELSE '' END AS LOSS_FL_NM"
                celDef.fieldNm = "LOSS_FL_NM"
                celDef.cellWidth = 54
            Case "受注済"
                celDef.fieldSQL = "CASE B.JYU_SUMI_FL WHEN " & FKDef.genmJyuSumiFl.JyutyuZumi & " THEN '受注済' ELSE '' END AS JYU_SUMI_FL_NM"
                celDef.fieldNm = "JYU_SUMI_FL_NM"
                celDef.cellWidth = 70
            Case "伝区"
                celDef.fieldSQL = "DN.DENKU_RM"
                celDef.fieldNm = "DENKU_RM"
                celDef.cellWidth = 54
            Case "商品ｺｰﾄﾞ"
                celDef.fieldSQL = "B.HIN_CD"
                celDef.fieldNm = "HIN_CD"
                celDef.cellWidth = 90
            Case "品名"
                celDef.fieldSQL = "B.HIN_NM1"
                celDef.fieldNm = "HIN_NM1"
                celDef.cellWidth = 200
            Case "型番・規格"
                ' The label comes from gstrKIKAKU_TITLE, so the saved ID stays fixed while the
                ' heading follows configuration.
                celDef.JpnNm = gstrKIKAKU_TITLE
                celDef.fieldSQL = "B.KIKAKU"
                celDef.fieldNm = "KIKAKU"
                celDef.cellWidth = 100
            Case "倉庫"
                celDef.fieldSQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                celDef.fieldNm = "SOUKO_RM"
                celDef.cellWidth = 80
            Case "数量"
                ' Empty fieldSQL, because GetData always selects the SUR column.
                celDef.fieldSQL = ""
                celDef.fieldNm = "SUR"
                celDef.cellType = enmCellType.Sur
                celDef.cellWidth = 60
            Case "単位"
                celDef.fieldSQL = "B.TANI_NM"
                celDef.fieldNm = "TANI_NM"
                celDef.cellWidth = 60
            ' Both spellings map to the same cell and the label is normalized to 配区; the saved ID
            ' keeps whichever spelling was passed in.
            Case "配達区分", "配区"
                celDef.JpnNm = "配区"
                celDef.fieldSQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                celDef.fieldNm = "HAIT_KBN_NM"
                celDef.cellWidth = 54

            Case "返却区分", "返区"
                celDef.JpnNm = "返区"
                celDef.fieldSQL = "IsNull(HenkKB.HAIHEN_NM, '') AS HENK_KBN_NM"
                celDef.fieldNm = "HENK_KBN_NM"
                celDef.cellWidth = 54
            Case "返却予定日"
                celDef.fieldSQL = "B.HENK_YMD"
                celDef.fieldNm = "HENK_YMD"
                celDef.cellWidth = 100
                celDef.format = enmOutFormat.day
            Case "月数"
                celDef.fieldSQL = "B.TUKISU"
                celDef.fieldNm = "TUKISU"
                celDef.cellWidth = 54
                celDef.cellType = enmCellType.RightTxt
            Case "日数"
                celDef.fieldSQL = "B.NISSU"
                celDef.fieldNm = "NISSU"
                celDef.cellWidth = 54
                celDef.cellType = enmCellType.RightTxt
            Case "種別"
                celDef.fieldSQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                celDef.fieldNm = "HIN_SYU_RM"
                celDef.cellWidth = 75
            Case "原単価"
                celDef.fieldSQL = "B.GENTANKA"
                celDef.fieldNm = "GENTANKA"
                celDef.cellType = enmCellType.Tnk
                celDef.cellWidth = 85
            Case "単価"
                celDef.fieldSQL = "B.TANKA"
                celDef.fieldNm = "TANKA"
                celDef.cellType = enmCellType.Tnk
                celDef.cellWidth = 85
            Case "原価"
                celDef.fieldSQL = ""
                celDef.fieldNm = "GENKA"
                celDef.cellType = enmCellType.Kin
                celDef.cellWidth = 85
            Case "金額"
                celDef.fieldSQL = ""
                celDef.fieldNm = "KIN"
                celDef.cellType = enmCellType.Kin
                celDef.cellWidth = 85
            Case "基本料単価"
                celDef.fieldSQL = "B.KIHON_TANKA"
                celDef.fieldNm = "KIHON_TANKA"
                celDef.cellType = enmCellType.Tnk
                celDef.cellWidth = 110
            Case "基本料"
                celDef.fieldSQL = ""
                celDef.fieldNm = "KIHON_KIN"
                celDef.cellType = enmCellType.Kin
                celDef.cellWidth = 85
            Case "基本料原単"
                celDef.fieldSQL = "B.KIHON_GENTANKA"
                celDef.fieldNm = "KIHON_GENTANKA"
                celDef.cellType = enmCellType.Tnk
                celDef.cellWidth = 110
            Case "基本料原価"
                celDef.fieldSQL = ""
                celDef.fieldNm = "KIHON_GENKA"
                celDef.cellType = enmCellType.Kin
                celDef.cellWidth = 110
            Case "税区分"
                celDef.fieldSQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM"
                celDef.fieldNm = "KAZEI_RM"
                celDef.cellWidth = 65
            Case "仕入先"
                celDef.fieldSQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                celDef.fieldNm = "SIRSK_RM"
                celDef.cellWidth = 150
            Case "備考"
                celDef.fieldSQL = "B.BIKOU"
                celDef.fieldNm = "BIKOU"
                celDef.cellWidth = 150
            Case "ﾏｰｸ"
                ' CHECK_MK 1 shows ○ and any other value an empty string. The alias reuses
                ' CHECK_MK, so the result column holds the mark text, not the number.
                celDef.fieldSQL = "(CASE B.CHECK_MK WHEN 1 THEN '○' ELSE '' END) AS CHECK_MK"
                celDef.fieldNm = "CHECK_MK"
                celDef.cellWidth = 60
            Case "粗利"
                celDef.fieldSQL = ""
                celDef.fieldNm = "ARARI"
                celDef.cellType = enmCellType.Kin
                celDef.cellWidth = 100
            Case "更新日"
                ' CONVERT style 111 produces yyyy/mm/dd text.
                celDef.fieldSQL = "CONVERT(VARCHAR,B.CHG_YMD,111) AS CHG_YMD"
                celDef.fieldNm = "CHG_YMD"
                celDef.cellWidth = 84
            Case "付属品"
                ' SET_OYAKO_FL equal to 2 shows ■; the column keeps the name SET_OYAKO_FL but
                ' holds the symbol.
                celDef.fieldSQL = "(CASE B.SET_OYAKO_FL WHEN " & 2 & " THEN '■' ELSE '' END) AS SET_OYAKO_FL"
                celDef.fieldNm = "SET_OYAKO_FL"
                celDef.cellWidth = 70
                celDef.cellType = enmCellType.CenterTxt
            Case "保証日数"
                celDef.fieldSQL = "B.HOSYO_NISSU"
                celDef.fieldNm = "HOSYO_NISSU"
                celDef.cellWidth = 110
                celDef.cellType = enmCellType.RightTxt
            Case "保証請求区"
                ' Shows labels for Syu and Nyu, and 無効 for any other TK.HOSYO_SEIQ_FL value.
                celDef.fieldSQL = " (CASE TK.HOSYO_SEIQ_FL "
                celDef.fieldSQL &= "WHEN " & FKDef.genmHosyoSeqFl.Syu & " THEN '出庫時'"
                celDef.fieldSQL &= "WHEN " & FKDef.genmHosyoSeqFl.Nyu & " THEN '入庫時'"
                celDef.fieldSQL &= "ELSE '無効'END) AS HOSYO_SEIQ_NM"
                celDef.fieldNm = "HOSYO_SEIQ_NM"
                celDef.cellWidth = 120
            Case "商品分類１名"
                ' The heading uses the configured classification title, the same value
                ' SetSortCombo lists as a sort key.
                celDef.JpnNm = gstrHIN_BNR1
                celDef.fieldSQL = "ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1"
                celDef.fieldNm = "HIN_BNR_NM1"
                celDef.cellWidth = 90
            Case "商品分類２名"
                celDef.JpnNm = gstrHIN_BNR2
                celDef.fieldSQL = "ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2"
                celDef.fieldNm = "HIN_BNR_NM2"
                celDef.cellWidth = 90
            Case "商品分類３名"
                celDef.JpnNm = gstrHIN_BNR3
                celDef.fieldSQL = "ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3"
                celDef.fieldNm = "HIN_BNR_NM3"
                celDef.cellWidth = 90
            ' An empty ID makes a placeholder cell with a full-width space label and no SQL; the
            ' two-row preset uses it to keep the rows aligned.
            Case ""
                celDef.JpnNm = "　"

            Case Else
                ' An unknown ID only raises a message box; the returned cell has the ID as its
                ' label and no fieldSQL, so it adds no column to the query.
                MessageBox.Show(PI_KoumokuID & "は定義されていません")
        End Select
        MakeCellDef = celDef
    End Function

    ''' <summary>
    ''' デフォルト条件をセットする
    ''' </summary>
    ''' <param name="PI_JokenNm">デフォルト条件名</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：正常終了、0以外：エラー</returns>
    Public Function SetDefaultJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Resets m_Joken and fills one of five built-in condition sets by name. Every preset sets
        ' both Rental and Hanbai, so MakeJokenSQL adds no product-kind filter, and copies
        ' gstrInpJigyou into JigyouCd only when gunyKNSK_INIT_JIGYOU equals LoginJigyou. An
        ' unknown name leaves m_Joken at its defaults and returns -255 with a message.
        Dim iRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            ' Called before the Select, so fields a preset does not touch keep their Initialize
            ' values and an unknown name still leaves a clean state.
            MDL_LU03_Main.m_Joken.Initialize()
            Select Case PI_JokenNm
                Case "得意先別見積明細表"
                    With MDL_LU03_Main.m_Joken
                        .JokenNm = "得意先別見積明細表"
                        .DesignSheetNm = "現場別見積明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "得意先"
                        .Key(2) = "現場"
                        .Key(3) = "見積No"
                        .LineCount = 1
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' Cells are appended left to right; AddHyoji gives each the next X
                        ' position in row 1.
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(1, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    End With
                Case "商品別見積明細表"
                    With MDL_LU03_Main.m_Joken
                        .JokenNm = "商品別見積明細表"
                        .DesignSheetNm = "商品別見積明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "商品"
                        .Key(2) = "見積No"
                        ' An empty third key means no pair-level subtotals in SetOtherValue and no
                        ' third ORDER BY term in GetData.
                        .Key(3) = ""
                        .LineCount = 1
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(1, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    End With
                Case "担当者別見積明細表"
                    With MDL_LU03_Main.m_Joken
                        .JokenNm = "担当者別見積明細表"
                        .DesignSheetNm = "担当者別見積明細表１"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "担当者"
                        .Key(2) = "現場"
                        .Key(3) = ""
                        .LineCount = 1
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(1, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("種別"))
                        .AddHyoji(1, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料"))
                    End With
                Case "見積明細表(２行形式)"
                    With MDL_LU03_Main.m_Joken
                        .JokenNm = "見積明細表(２行形式)"
                        .DesignSheetNm = "見積明細表２"
                        .PageRowCount = 60
                        .DataStartLine = 8
                        .Key(1) = "見積No"
                        .Key(2) = ""
                        .Key(3) = ""
                        ' Two-row layout: the calls below alternate between rows 1 and 2, so both
                        ' lists grow together and cells at the same position stack into one
                        ' column. Example: 見積No gets row 1 position 0, 見積日 row 2 position 0, and
                        ' 得意先略名 row 1 position 1.
                        .LineCount = 2
                        .Rental = True
                        .Hanbai = True
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        .AddHyoji(1, MakeCellDef("見積No"))
                        .AddHyoji(2, MakeCellDef("見積日"))
                        .AddHyoji(1, MakeCellDef("得意先略名"))
                        .AddHyoji(2, MakeCellDef("商品ｺｰﾄﾞ"))
                        .AddHyoji(1, MakeCellDef("現場名１"))
                        .AddHyoji(2, MakeCellDef("品名"))
                        .AddHyoji(1, MakeCellDef("担当者名"))
                        .AddHyoji(2, MakeCellDef("型番・規格"))
                        .AddHyoji(1, MakeCellDef("伝区"))
                        .AddHyoji(2, MakeCellDef("行No"))
                        .AddHyoji(1, MakeCellDef("配達日"))
                        .AddHyoji(2, MakeCellDef("開始日"))
                        .AddHyoji(1, MakeCellDef("配達区分"))
                        .AddHyoji(2, MakeCellDef("種別"))
                        ' A placeholder keeps row 1 in step with 数量 in row 2, since AddHyoji
                        ' places cells purely by count.
                        .AddHyoji(1, MakeCellDef(""))
                        .AddHyoji(2, MakeCellDef("数量"))
                        .AddHyoji(1, MakeCellDef("原単価"))
                        .AddHyoji(2, MakeCellDef("単価"))
                        .AddHyoji(1, MakeCellDef("原価"))
                        .AddHyoji(2, MakeCellDef("金額"))
                        .AddHyoji(1, MakeCellDef("基本料原価"))
                        .AddHyoji(2, MakeCellDef("基本料"))
                        .AddHyoji(1, MakeCellDef("仕入先"))
                        .AddHyoji(2, MakeCellDef("備考"))
                    End With
                Case "見積合計表"
                    With MDL_LU03_Main.m_Joken
                        ' Initialize runs again here, which leaves the same defaults as the call
                        ' at the start.
                        .Initialize()
                        .JokenNm = "見積合計表"
                        .DesignSheetNm = "見積合計表"
                        .PageRowCount = 58
                        .DataStartLine = 8
                        .Key(1) = "見積No"
                        .Key(2) = ""
                        .Key(3) = ""
                        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                            .JigyouCd = gstrInpJigyou
                        End If
                        ' SyukeiGokei is set for this preset only. No header cells are added, and
                        ' LineCount stays at the Initialize value of 2.
                        .SyukeiGokei = True
                        .Rental = True
                        .Hanbai = True
                    End With
                Case Else
                    ' iRtn stays -255 and the message is returned to the caller.
                    PO_ErrMsg = "指定されたデフォルト条件はありません"
                    GoTo Exit_Function
            End Select
            iRtn = 0
        Catch ex As Exception
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        End Try
Exit_Function:
        SetDefaultJoken = iRtn
    End Function

    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)
        ' Fills the three sort-key combos with the same item list. Its labels must match the Case
        ' labels in SetSortDef and MakeGokeiSQL, since the selected text becomes m_Joken.Key.
        ' Errors are shown in a message box rather than returned.
        Dim ErrMsg As String = ""
        Try
            Dim colorCombo As Ctl_GcColorCombo
            '並べ替えキー用コンボボックス
            For i As Integer = 1 To 3
                Select Case i
                    Case 1
                        colorCombo = PO_Combo1
                    Case 2
                        colorCombo = PO_Combo2
                    Case Else
                        colorCombo = PO_Combo3
                End Select
                With colorCombo
                    .Items.Clear()
                    ' Only combos 2 and 3 get a blank first item, so key 1 cannot be cleared
                    ' through these combos while keys 2 and 3 can.
                    If i <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("見積日", "見積日")
                    .AddList("得意先", "得意先")
                    .AddList("現場", "現場")
                    .AddList("商品", "商品")
                    .AddList("見積No", "見積No")
                    .AddList("配達日", "配達日")
                    .AddList("開始日", "開始日")
                    .AddList("種別", "種別")
                    .AddList("状況", "状況")
                    .AddList("受注確度", "受注確度")
                    .AddList("商品カナ名", "商品カナ名")
                    ' Three entries take their text from the configured classification titles,
                    ' matching the gstrHIN_BNR cases in the SQL builders.
                    .AddList(gstrHIN_BNR1, gstrHIN_BNR1)
                    .AddList(gstrHIN_BNR2, gstrHIN_BNR2)
                    .AddList(gstrHIN_BNR3, gstrHIN_BNR3)
                    .AddList("商品分類全て", "商品分類全て")
                    .AddList("担当者", "担当者")
                    .AddList("事業所", "事業所")
                    .AddList("仕入先", "仕入先")
                End With
            Next

            ' Index 0 selects 見積日 in the first combo and the blank item in the other two.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0

        Catch ex As Exception
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        Finally
            'エラーメッセージがセットされていたら表示
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "見積明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エクスポートに使用する見積明細表の出力対象データを取得します
    ''' </summary>
    ''' <param name="PO_ds">見積データ取得先データセット</param>
    ''' <param name="PO_ErrMsg">>エラーメッセージ</param>
    ''' <returns>成功：0、エラー：0以外</returns>
    ''' <remarks>
    ''' データ出力対象を全件取得します
    ''' </remarks>
    Public Function GetExportData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Builds an export query from the columns listed in gusrFK12_ColSelect and the sort
        ' columns in gintFK12_SortCol and gstrFK12_SortType, filtered by the same MakeJokenSQL as
        ' the printed listings. It writes its own join list instead of calling MakeJoinTblSQL: it
        ' adds BK and TKB and omits KZ, but keeps every alias that MakeJokenSQL refers to.
        Dim sql As New System.Text.StringBuilder
        Dim iRtn As Integer = -255
        Dim colSelect As String

        Try
            PO_ErrMsg = ""
            colSelect = ""
            ' Joins the SqlColNm values with commas. The select line before it ends in a comma
            ' after B.LINE_NO, so at least one column entry is needed for valid SQL.
            For i As Integer = 0 To UBound(gusrFK12_ColSelect)
                If colSelect <> "" Then
                    colSelect &= ", "
                End If
                colSelect &= gusrFK12_ColSelect(i).SqlColNm
            Next

            ' DISTINCT drops identical result rows. SQL Server then requires every ORDER BY item
            ' to appear in the select list, so the sort columns must be among the selected
            ' columns, and B.MDATA_NO and B.LINE_NO are selected here.
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" B.MDATA_NO, B.LINE_NO, ")
            sql.AppendLine(colSelect)
            sql.AppendLine("FROM ")
            sql.AppendLine("D01_MIT_HD AS H ")

            sql.Append(MakeJoinTblSQL_Bd())

            'Tokskは必須に
            sql.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                                " TK.TOKSK_CD = H.TOKSK_CD AND " & _
                                "TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '現場
            sql.AppendLine("LEFT JOIN M33_GENBA AS GE ON " & _
                                " GE.TOKSK_CD = H.TOKSK_CD AND " & _
                                "GE.GENBA_CD = H.GENBA_CD AND " & _
                                "GE.KAISYA_CD = '" & gstrKaiCd & "' ")
            '配区
            sql.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON " & _
                             " HaitKB.HAIHEN_FL =  " & FKDef.genmKB_HAIHEN.Haisya & " AND " & _
                             " HaitKB.HAIHEN_CD = B.HAIT_KBN AND " & _
                             "HaitKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            '返区
            sql.AppendLine("LEFT JOIN M37_HAIHEN AS HenkKB ON " & _
                             " HenkKB.HAIHEN_FL =  " & FKDef.genmKB_HAIHEN.Henpin & " AND " & _
                             " HenkKB.HAIHEN_CD = B.HENK_KBN AND " & _
                             "HenkKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            '伝区
            sql.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                " DN.DENKU_CD = B.DENKU_CD AND " & _
                                "DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            '担当者
            sql.AppendLine("LEFT JOIN M29_TANTO AS TN ON " & _
                                "TN.TAN_CD = H.TAN_CD AND " & _
                                "TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            '部課
            sql.AppendLine("LEFT JOIN M28_BUKA AS BK ON " & _
                                "BK.BUKA_CD = H.BUKA_CD AND " & _
                                "BK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '事業所
            sql.AppendLine("LEFT JOIN M20_JIGYOUSYO AS JG ON " & _
                                "JG.JIGYOU_CD = H.JIGYOU_CD AND " & _
                                "JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            '種別
            sql.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                                " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " & _
                                "HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            '倉庫
            sql.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                                " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                                "SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            '仕入先
            sql.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " & _
                                " SK.SIRSK_CD = B.SIRSK_CD AND " & _
                                "SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            '商品マスタ
            sql.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                                "HN.HIN_CD = B.HIN_CD AND " & _
                                "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            '商品分類1～3
            sql.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB1 ON " & _
                                " HNB1.HIN_BNR_KBN = '1' AND " & _
                                " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND " & _
                                "HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' HNB2 and HNB3 use the same parent-code matching as in MakeJoinTblSQL.
            sql.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB2 ON " & _
                                " HNB2.HIN_BNR_KBN = '2' AND " & _
                                " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND " & _
                                "HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            sql.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB3 ON " & _
                                " HNB3.HIN_BNR_KBN = '3' AND " & _
                                " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " & _
                                " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND " & _
                                "HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
            '得意先分類
            sql.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB ON " & _
                                " TKB.TOKSK_BNR_CD = TK.TOKSK_BNR_CD AND " & _
                                "TKB.KAISYA_CD = '" & gstrKaiCd & "' ")
            '得意先担当者
            sql.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON " & _
                                " TokTN.TAN_CD = TK.EIG_TNT_CD AND " & _
                                "TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' MakeJokenSQL ends with AND, and the company predicate on the next line completes the
            ' WHERE clause, as in the other queries.
            sql.AppendLine("WHERE " & MakeJokenSQL())
            sql.AppendLine("H.KAISYA_CD = '" & gstrKaiCd & "' ")

            sql.AppendLine("ORDER BY ")
            ' Each configured sort column is followed by its direction and a comma; B.MDATA_NO
            ' always comes after them, so the trailing comma is always followed by a term.
            For i As Integer = 0 To 2
                If gintFK12_SortCol(i) <> "" Then
                    sql.AppendLine(gintFK12_SortCol(i) & " " & gstrFK12_SortType(i) & ", ")
                End If
            Next
            sql.AppendLine(" B.MDATA_NO ASC ")
            ' B.LINE_NO is added only when none of the three sort columns is already B.LINE_NO,
            ' because SQL Server rejects the same column twice in ORDER BY.
            If Trim(gintFK12_SortCol(0)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(1)) <> "B.LINE_NO" And Trim(gintFK12_SortCol(2)) <> "B.LINE_NO" Then
                sql.AppendLine(" , B.LINE_NO ASC")
            End If


            'SQLを実行する
            If gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "見積データの読み込みに失敗しました"
                GoTo Exit_Function
            End If

            iRtn = 0
        Catch ex As Exception
            Dim tgtFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                            tgtFrame.GetMethod.ReflectedType.ToString & vbCrLf & tgtFrame.GetMethod.Name
        End Try

Exit_Function:

        GetExportData = iRtn
    End Function

    ''' <summary>
    ''' 印刷条件構造体
    ''' </summary>
    Public Structure Joken
        ''' <summary>見積日 開始</summary>
        Dim DenYmdFr As String
        ''' <summary>見積日 終了</summary>
        Dim DenYmdTo As String
        ''' <summary>開始日 開始</summary>
        Dim StartYmdFr As String
        ''' <summary>開始日 終了</summary>
        Dim StartYmdTo As String
        ''' <summary>配達日 開始</summary>
        Dim HaitYmdFr As String
        ''' <summary>配達日 終了</summary>
        Dim HaitYmdTo As String
        ''' <summary>並べ替えコード項目名（SQL用）</summary>
        Dim ColNm_Key() As String
        ''' <summary>並べ替え名称項目名（SQL用）</summary>
        Dim ColNm_KeyRm() As String
        ''' <summary>並べ替え項目が日付型ならTrue</summary>
        Dim ColNm_KeyIsDate() As Boolean
        ''' <summary>条件名</summary>
        Dim JokenNm As String
        ''' <summary>並べ替え項目</summary>
        Dim Key() As String
        ''' <summary>集計行フラグ</summary>
        Dim GokeiOn() As Boolean
        ''' <summary>集計タイプ　False:見積行詳細出力 True:見積合計出力</summary>
        Dim SyukeiGokei As Boolean
        ''' <summary>出力形式　1:１行形式 2:２行形式</summary>
        Dim LineCount As Integer
        ''' <summary>失注行表示　False:表示しない Treu:表示する</summary>
        Dim MeisaiLoss As Boolean
        ''' <summary>小計中計行表示　False:表示しない Treu:表示する</summary>
        Dim MeisaiKei As Boolean
        ''' <summary>受注リレーあり表示　False:表示しない Treu:表示する</summary>
        Dim JyuRelay_Ari As Boolean
        ''' <summary>受注リレーなし表示　False:表示しない Treu:表示する</summary>
        Dim JyuRelay_Nasi As Boolean
        ''' <summary>税込み　False:表示しない Treu:表示する</summary>
        Dim ZeiKomi As Boolean
        ''' <summary>レンタル　False:表示しない Treu:表示する</summary>
        Dim Rental As Boolean
        ''' <summary>販売　False:表示しない Treu:表示する</summary>
        Dim Hanbai As Boolean
        ''' <summary>見出し部１行目</summary>
        Dim Hyoji_1 As List(Of CellDef)
        ''' <summary>見出し部２行目</summary>
        Dim Hyoji_2 As List(Of CellDef)
        ''' <summary>状況　仮見積 False:検索対象としない True:検索対象とする</summary>
        Dim MitStateKari As Boolean
        ''' <summary>状況　見積 False:検索対象としない True:検索対象とする</summary>
        Dim MitStateMitumori As Boolean
        ''' <summary>状況　失注 False:検索対象としない True:検索対象とする</summary>
        Dim MitStateSittyu As Boolean

        ''' <summary>見積No 開始</summary>
        Dim MitNoFr As String
        ''' <summary>見積No 終了</summary>
        Dim MitNoTo As String
        ''' <summary>事業所</summary>
        Dim JigyouCd As String
        ''' <summary>部課</summary>
        Dim BukaCd As String
        ''' <summary>担当者</summary>
        Dim TanCd As String
        ''' <summary>得意先</summary>
        Dim TokskCdFr As String
        ''' <summary>
        ''' Upper bound for H.TOKSK_CD, paired with TokskCdFr; both are compared as strings.
        ''' </summary>
        Dim TokskCdTo As String
        ''' <summary>現場名</summary>
        Dim GenbaNm_Like As String
        ''' <summary>配達区分</summary>
        Dim HaitKbn As String
        ''' <summary>返却区分</summary>
        Dim HenkKbn As String
        ''' <summary>先方担当者</summary>
        Dim Gotantou_Like As String
        ''' <summary>先方注文No</summary>
        Dim TokskTno_Like As String
        ''' <summary>件名</summary>
        Dim Kenmei_Like As String
        ''' <summary>摘要</summary>
        Dim Tekiyou_Like As String
        ''' <summary>メモ</summary>
        Dim Memo_Like As String
        ''' <summary>取引方法</summary>
        Dim TorihikiNm_Like As String
        ''' <summary>有効期限</summary>
        Dim YukokigenNm_Like As String
        ''' <summary>入力者</summary>
        Dim InpmanCd As String
        ''' <summary>更新日 開始</summary>
        Dim ChgYmdFr As String
        ''' <summary>更新日　終了</summary>
        Dim ChgYmdTo As String

        ''' <summary>伝区</summary>
        Dim DenkuCd As String
        ''' <summary>倉庫</summary>
        Dim SoukoCd As String
        ''' <summary>商品 開始</summary>
        Dim HinCdFr As String
        ''' <summary>
        ''' Upper bound for B.HIN_CD, paired with HinCdFr.
        ''' </summary>
        Dim HinCdTo As String
        ''' <summary>品名</summary>
        Dim Hinmei_Like As String
        ''' <summary>規格・型番</summary>
        Dim HinNm2_Like As String

        ''' <summary>種別_１</summary>
        Dim HinSyuCd1 As String
        ''' <summary>種別２</summary>
        Dim HinSyuCd2 As String
        ''' <summary>種別３</summary>
        Dim HinSyuCd3 As String
        ''' <summary>数量 開始</summary>
        Dim SurFr As String
        ''' <summary>数量 終了</summary>
        Dim SurTo As String
        ''' <summary>返却予定日　開始</summary>
        Dim HenkYmdFr As String
        ''' <summary>返却予定日 終了</summary>
        Dim HenkYmdTo As String
        ''' <summary>保証日数 開始</summary>
        Dim HosyonisuFr As String
        ''' <summary>保証日数 終了</summary>
        Dim HosyonisuTo As String
        ''' <summary>単価 開始</summary>
        Dim TankaFr As String
        ''' <summary>単価 終了</summary>
        Dim TankaTo As String
        ''' <summary>金額 開始</summary>
        Dim KinFr As String
        ''' <summary>金額 終了</summary>
        Dim KinTo As String
        ''' <summary>仕入先</summary>
        Dim SirskCd As String
        ''' <summary>備考</summary>
        Dim Bikou_Like As String

        ''' <summary>マーク　指定あり　0:指定なし 1:あり</summary>
        Dim Mark As String
        ''' <summary>得意先区分_１ 指定値 </summary>
        Dim TokskKbn1 As String
        ''' <summary>
        ''' Compared for equality with TK.TOKSK_KBN2; TokskKbn3 to TokskKbn5 below follow the same
        ''' pattern for their own columns.
        ''' </summary>
        Dim TokskKbn2 As String
        Dim TokskKbn3 As String
        Dim TokskKbn4 As String
        Dim TokskKbn5 As String
        ''' <summary>
        ''' Matched against TK.TOKSK_BNR_CD.
        ''' </summary>
        Dim TokskBnrCd As String
        ''' <summary>
        ''' Matched against TK.SIME_YMD1, with 0 and 00 both written as '0'.
        ''' </summary>
        Dim TokskSime As String
        ''' <summary>
        ''' Filters TK.JIGYOU_CD, the customer row's value, not the header's H.JIGYOU_CD used by
        ''' JigyouCd.
        ''' </summary>
        Dim TokJigyouCd As String
        ''' <summary>
        ''' Filters BUKA_CD of the staff row joined as TokTN through the customer's EIG_TNT_CD.
        ''' </summary>
        Dim TokBukaCd As String
        ''' <summary>
        ''' Matched against TK.EIG_TNT_CD.
        ''' </summary>
        Dim TokTanCd As String
        ''' <summary>保証請求区分 入庫時　False:検索対象としない True:検索対象とする</summary>
        Dim NyukojiChk As Boolean
        ''' <summary>保証請求区分 出庫時　False:検索対象としない True:検索対象とする</summary>
        Dim SyukkojiChk As Boolean
        ''' <summary>保証請求区分 無効　False:検索対象としない True:検索対象とする</summary>
        Dim MukouCk As Boolean

        ''' <summary>商品区分１ 指定値 </summary>
        Dim HinKbn1 As String
        ''' <summary>
        ''' HinKbn2 to HinKbn5 each match the same-numbered HN.HIN_KBN column.
        ''' </summary>
        Dim HinKbn2 As String
        Dim HinKbn3 As String
        Dim HinKbn4 As String
        Dim HinKbn5 As String
        ''' <summary>
        ''' HinBnrCd1 to HinBnrCd3 match HN.HIN_BNR_CD1 to HIN_BNR_CD3 directly, independent of the
        ''' classification sort keys.
        ''' </summary>
        Dim HinBnrCd1 As String
        Dim HinBnrCd2 As String
        Dim HinBnrCd3 As String

        '並べ替え第一キーが見積No時、改ページ行うか否か
        ''' <summary>並べ替え１改ページ　False:表示しない Treu:表示する</summary>
        Dim KaiPage As Boolean
        ''' <summary>デザインシート名</summary>
        Dim DesignSheetNm As String
        ''' <summary>１ページ行数</summary>
        Dim PageRowCount As Integer
        ''' <summary>データ開始行</summary>
        Dim DataStartLine As Integer
        ''' <summary>
        ''' 条件クラスの初期化
        ''' </summary>
        Public Sub Initialize()
            ' Must run before use, since the arrays and lists are Nothing in a new Joken. The
            ' defaults give no date or code filters, states 仮見積 and 見積 only, all three guarantee
            ' checks on, both order-relay flags on, and Rental and Hanbai both off.
            DenYmdFr = ""
            DenYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            HaitYmdFr = ""
            HaitYmdTo = ""
            ' Four slots with index 0 unused, so Key(1) to Key(3) line up with sort levels 1 to 3
            ' and with the loops in GetData, SetSortDef and MakeGokeiSQL.
            ColNm_Key = New String() {"", "", "", ""}
            ColNm_KeyRm = New String() {"", "", "", ""}
            ' New Boolean(3) has upper bound 3, giving four False slots like the string arrays.
            ColNm_KeyIsDate = New Boolean(3) {}
            JokenNm = ""
            Key = New String() {"", "", "", ""}
            ' GokeiOn is indexed from 0 when saved and loaded, and its first two slots default to
            ' True.
            GokeiOn = New Boolean() {True, True, False, False}
            SyukeiGokei = False
            ' Two-row layout is the default; GetData checks for LineCount = 1 to choose its
            ' trimming rule.
            LineCount = 2
            MeisaiLoss = False
            MeisaiKei = False
            JyuRelay_Ari = True
            JyuRelay_Nasi = True
            ZeiKomi = False
            ' With Rental and Hanbai both off, MakeJokenSQL restricts lines to HIN_SYU_BNR below
            ' the Rental value.
            Rental = False
            Hanbai = False
            ' New lists are created on every call, so reinitializing drops header cells. Because
            ' Joken is a structure, a copy of it still shares these lists with the original.
            Hyoji_1 = New List(Of CellDef)
            Hyoji_2 = New List(Of CellDef)
            MitStateKari = True
            MitStateMitumori = True
            MitStateSittyu = False
            MitNoFr = ""
            MitNoTo = ""
            JigyouCd = ""
            BukaCd = ""
            TanCd = ""
            TokskCdFr = ""
            TokskCdTo = ""
            GenbaNm_Like = ""
            HaitKbn = ""
            HenkKbn = ""
            Gotantou_Like = ""
            TokskTno_Like = ""
            Kenmei_Like = ""
            Tekiyou_Like = ""
            Memo_Like = ""
            TorihikiNm_Like = ""
            YukokigenNm_Like = ""
            InpmanCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            DenkuCd = ""
            SoukoCd = ""
            HinCdFr = ""
            HinCdTo = ""
            Hinmei_Like = ""
            HinNm2_Like = ""
            HinSyuCd1 = ""
            HinSyuCd2 = ""
            HinSyuCd3 = ""
            SurFr = ""
            SurTo = ""
            HenkYmdFr = ""
            HenkYmdTo = ""

            HosyonisuFr = ""
            HosyonisuTo = ""
            TankaFr = ""
            TankaTo = ""
            KinFr = ""
            KinTo = ""
            SirskCd = ""
            Bikou_Like = ""
            Mark = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            TokskBnrCd = ""
            TokskSime = ""
            TokJigyouCd = ""
            TokBukaCd = ""
            TokTanCd = ""
            ' With all three on, MakeJokenSQL adds no HOSYO_SEIQ_FL filter.
            NyukojiChk = True
            SyukkojiChk = True
            MukouCk = True
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""

            KaiPage = False
            DesignSheetNm = ""
            PageRowCount = 60
            DataStartLine = 8
        End Sub

        ''' <summary>
        ''' 見出し項目の追加
        ''' </summary>
        ''' <param name="PI_hyojiNo">見出し行番号 1：１行目 2：２行目</param>
        ''' <param name="PI_cellDef">見出し項目定義</param>
        ''' <remarks>
        ''' 並べ替え順OK
        ''' </remarks>
        Public Sub AddHyoji(ByVal PI_hyojiNo As Integer, ByVal PI_cellDef As CellDef)
            ' Sets the cell's position: X is the list's count before adding, so cells are numbered
            ' 0, 1, 2 in call order, and Y is 1 for row 2 and 0 otherwise. Any number other than 2
            ' goes to row 1. PI_cellDef is a structure passed by value, so the position is set on
            ' this copy, which is then stored.
            If PI_hyojiNo = 2 Then
                '2行目データ
                PI_cellDef.pt.X = Hyoji_2.Count
                PI_cellDef.pt.Y = 1
                Hyoji_2.Add(PI_cellDef)
            Else
                'デフォルトは１行目データ
                PI_cellDef.pt.X = Hyoji_1.Count
                PI_cellDef.pt.Y = 0
                Hyoji_1.Add(PI_cellDef)
            End If
        End Sub

    End Structure
    ''' <summary>
    ''' 小計、中計、大計取得用構造体
    ''' </summary>
    Public Structure GoukeiStruct
        'キー項目
        ''' <summary>キー項目１コード</summary>
        Dim Key1Cd As String
        ''' <summary>キー項目１名称</summary>
        Dim Key1Nm As String
        ''' <summary>キー項目２コード</summary>
        Dim Key2Cd As String
        ''' <summary>キー項目２名称</summary>
        Dim Key2Nm As String
        ''' <summary>キー項目３コード</summary>
        Dim Key3Cd As String
        ''' <summary>キー項目３名称</summary>
        Dim Key3Nm As String
        ''' <summary>数量集計</summary>
        Dim Sur As Decimal
        ''' <summary>通常料金の集計</summary>
        Dim NormalKin As Decimal
        ''' <summary>基本料の集計</summary>
        Dim KihonKin As Decimal
        ''' <summary>金額の集計</summary>
        Dim Kin As Decimal
        ''' <summary>税抜金額の集計</summary>
        Dim Zeioff As Decimal
        ''' <summary>原価の集計</summary>
        Dim Genka As Decimal

        ''' <summary>
        ''' Sets the group's key codes and names and resets every total; assigning Nothing to a
        ''' Decimal gives 0.
        ''' </summary>
        Public Sub Initialize(Optional ByVal PI_Key1Cd As String = "", Optional ByVal PI_Key1Nm As String = "", Optional ByVal PI_Key2Cd As String = "", Optional ByVal PI_Key2Nm As String = "", Optional ByVal PI_Key3Cd As String = "", Optional ByVal PI_Key3Nm As String = "")
            Key1Cd = PI_Key1Cd
            Key1Nm = PI_Key1Nm
            Key2Cd = PI_Key2Cd
            Key2Nm = PI_Key2Nm
            Key3Cd = PI_Key3Cd
            Key3Nm = PI_Key3Nm
            Sur = Nothing
            NormalKin = Nothing
            KihonKin = Nothing
            Kin = Nothing
            Zeioff = Nothing
            Genka = Nothing

        End Sub
        ''' <summary>
        ''' DataRowデータを集計データとして加算する
        ''' </summary>
        ''' <param name="PI_DataRow">データ参照先</param>
        Public Sub SetValueFromDataRow(ByRef PI_DataRow As DataRow)

            ' Adds one detail row's values to the totals; Kin is NORMAL_KIN plus KIHON_KIN,
            ' matching TARGET_KIN in MakeGokeiSQL. The row must still have ZEIOFF and GENKA, so
            ' this is called only before SetOtherValue removes them.
            Sur += CDec(PI_DataRow("SUR"))
            NormalKin += CDec(PI_DataRow("NORMAL_KIN"))
            KihonKin += CDec(PI_DataRow("KIHON_KIN"))
            Kin += CDec(PI_DataRow("NORMAL_KIN")) + CDec(PI_DataRow("KIHON_KIN"))
            Zeioff += CDec(PI_DataRow("ZEIOFF"))
            Genka += CDec(PI_DataRow("GENKA"))
        End Sub
        ''' <summary>
        ''' 集計データをDataRowにセットする
        ''' </summary>
        ''' <param name="PI_KeyNo">集計キー番号</param>
        ''' <param name="PO_DataRow">集計データセット先</param>
        Public Sub SetDataRow(ByVal PI_KeyNo As Integer, ByRef PO_DataRow As DataRow)

            ' Fills a subtotal row: KEY_KEI_FL 1 marks it as a subtotal, all six key columns are
            ' copied, and the name column at the level given by PI_KeyNo is replaced with 計.
            ' Example: PI_KeyNo 2 on pair A/x keeps the KEY1 and KEY2 codes and shows 計 in
            ' KEY2_NM.
            PO_DataRow("KEY_KEI_FL") = 1
            PO_DataRow("KEY1_CD") = Key1Cd
            PO_DataRow("KEY1_NM") = Key1Nm
            PO_DataRow("KEY2_CD") = Key2Cd
            PO_DataRow("KEY2_NM") = Key2Nm
            PO_DataRow("KEY3_CD") = Key3Cd
            PO_DataRow("KEY3_NM") = Key3Nm
            Select Case PI_KeyNo
                Case 1
                    PO_DataRow("KEY1_NM") = "計"
                Case 2
                    PO_DataRow("KEY2_NM") = "計"
                Case 3
                    PO_DataRow("KEY3_NM") = "計"
            End Select
            PO_DataRow("SUR") = Sur
            PO_DataRow("NORMAL_KIN") = NormalKin
            PO_DataRow("KIHON_KIN") = KihonKin
            PO_DataRow("TARGET_KIN") = Kin
            ' ZEIOFF and GENKA are not written; the margin is stored instead, which needs the
            ' ARARI columns that SetOtherValue adds before its loop.
            PO_DataRow("ARARI") = Zeioff - Genka
            PO_DataRow("ARARI_RITU") = CalcArariRituStr(Zeioff, Genka)
        End Sub
    End Structure

    ''' <summary>
    ''' セル定義クラス
    ''' </summary>
    Public Structure CellDef
        ''' <summary>位置</summary>
        Dim pt As Point
        ''' <summary>項目ID</summary>
        Dim ID As String
        ''' <summary>項目名</summary>
        Dim JpnNm As String
        ''' <summary>項目名（値取得時キー）</summary>
        Dim fieldNm As String
        ''' <summary>取得用SQL文字列</summary>
        Dim fieldSQL As String
        ''' <summary>列種類</summary>
        Dim cellType As enmCellType
        ''' <summary>列幅</summary>
        Dim cellWidth As Integer
        ''' <summary>
        ''' MakeCellDef sets this to day for the 見積日, 開始日, 配達日 and 返却予定日 cells and leaves it none
        ''' otherwise.
        ''' </summary>
        Dim format As enmOutFormat
        ''' <summary>
        ''' 初期化
        ''' </summary>
        Public Sub Initialize()
            ' Defaults are left-aligned text, width 50 and a half-width space label; MakeCellDef
            ' overwrites ID and label right after calling this.
            pt = New Point(0, 0)
            ID = ""
            JpnNm = " "
            fieldNm = ""
            fieldSQL = ""
            cellType = enmCellType.LeftTxt
            cellWidth = 50
            format = enmOutFormat.none
        End Sub
    End Structure
    ''' <summary>
    ''' 並べ替え項目定義用構造体
    ''' </summary>
    Public Structure MeisaiSortDef
        ''' <summary>出力SQL（コード用）</summary>
        Dim KeyCd_SQL As String
        ''' <summary>出力SQL（名称用）</summary>
        Dim KeyNm_SQL As String
        ''' <summary>並べ替え用SQL</summary>
        Dim Sort_SQL As String
        ''' <summary>コード項目名</summary>
        Dim KeyCd_FieldNm As String
        ''' <summary>名称項目名</summary>
        Dim KeyNm_FieldNm As String
        ''' <summary>
        ''' True for the 見積日, 開始日 and 配達日 keys; GetData copies it into ColNm_KeyIsDate for the
        ''' chosen levels.
        ''' </summary>
        Dim isDate As Boolean
        ''' <summary>
        ''' 見積明細表並べ替え定義の初期化
        ''' </summary>
        Public Sub Initialize()
            ' Empty strings mark an unused level; GetData skips empty SQL when building the select
            ' list.
            KeyCd_SQL = ""
            KeyNm_SQL = ""
            Sort_SQL = ""
            KeyCd_FieldNm = ""
            KeyNm_FieldNm = ""
            isDate = False
        End Sub
    End Structure

    ''' <summary>
    ''' 項目の文字位置
    ''' </summary>
    Public Enum enmCellType As Integer
        ''' <summary>
        ''' LeftTxt is the CellDef default. MakeCellDef chooses RightTxt for numbers shown as text,
        ''' such as 見積No, 行No, 月数, 日数 and 保証日数, and CenterTxt only for 付属品.
        ''' </summary>
        LeftTxt = 0
        RightTxt = 1
        CenterTxt = 2
        ''' <summary>
        ''' MakeCellDef assigns Sur to 数量, Tnk to the unit-price items and Kin to the amount items,
        ''' including 粗利.
        ''' </summary>
        Sur = 3
        Tnk = 4
        Kin = 5
    End Enum
    ''' <summary>
    ''' 出力時の値フォーマット種類
    ''' </summary>
    Public Enum enmOutFormat As Integer
        none = 0
        ''' <summary>
        ''' Marks a cell whose value is a date.
        ''' </summary>
        day = 1
    End Enum

End Module
