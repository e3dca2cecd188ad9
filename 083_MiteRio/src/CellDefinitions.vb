' Builds and runs the sales-detail query for an export. GetData reads the shared m_Joken
' conditions and decides whether reconciliation totals and billing-period columns are needed. It
' then trims trailing blank display items and assembles a de-duplicated select list from the tax
' options, display items and three sort keys. It runs the query into PO_ds and fills in the
' breakdown-name column. SetSortDef turns each of the three key labels into select, sort and
' result-column names, and Hantei_NeedKikanFromTo sets a flag. GetData also writes back to m_Joken
' (flags, trimmed Hyoji lists, ColNm_Key arrays), so code that reads those values must run after
' it.
Imports System.Data
Imports System.Data.SqlClient

Partial Module CellDefinitions
    ''' <summary>
    ''' データセット取得(エクスポート条件に従ったデータを取得)
    ''' </summary>
    ''' <param name="PO_ds">OUT データセット</param>
    ''' <param name="PO_ErrMsg">OUT エラーメッセージ</param>
    ''' <returns>0=成功 , 0>失敗</returns>
    ''' <remarks></remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New System.Text.StringBuilder
        ' -255 is the failure value. Every Exit Function and the Catch leave it in place, and only
        ' a complete run reaches the assignment of 0 at the end.
        GetData = -255
        Dim sortDefList As New List(Of MeisaiSortDef)
        Dim selFieldList As New List(Of String)
        Try
            PO_ErrMsg = ""
            ' Reset on every call so that a flag left from an earlier export cannot switch on the
            ' reconciliation work table.
            m_Joken.NeedKesiSyukei = False
            'SELECT関連設定
            '（消込済以外の場合は消込集計)
            If Not m_Joken.KesiAll OrElse Not m_Joken.KesiZan Then
                ' The reconciliation summary is needed unless both KesiAll and KesiZan are set.
                ' When both are set, it is still needed if either display row shows the
                ' unreconciled-amount item.
                m_Joken.NeedKesiSyukei = True
            Else
                Dim i As Integer
                ' Both display rows are scanned, and the first match ends the search.
                For i = 0 To m_Joken.Hyoji_1.Count - 1
                    If m_Joken.Hyoji_1(i).ID = "未消込額" Then
                        m_Joken.NeedKesiSyukei = True
                        Exit For
                    End If
                Next
                If Not m_Joken.NeedKesiSyukei Then
                    For i = 0 To m_Joken.Hyoji_2.Count - 1
                        If m_Joken.Hyoji_2(i).ID = "未消込額" Then
                            m_Joken.NeedKesiSyukei = True
                            Exit For
                        End If
                    Next
                End If
            End If

            '請求期間表示で、ＦＲＯＭＴＯ系が必要かどうか？
            Hantei_NeedKikanFromTo()

            '空白行は削除したいので、消してしまう
            Dim i2 As Integer
            ' Scans backward from the last item and drops trailing items whose Japanese name is
            ' empty, stopping at the first item that has one. For example, names ["A","",""] lose
            ' indexes 2 and 1 and keep index 0. In two-row mode Hyoji_2 is indexed in parallel, so
            ' it must be at least as long as Hyoji_1. In one-row mode any removal clears Hyoji_2
            ' entirely.
            If m_Joken.Hyoji_1.Count > 0 Then
                For i2 = m_Joken.Hyoji_1.Count - 1 To 0 Step -1
                    If m_Joken.LineCount = 1 Then 'IDのみ表示(JpnNmがない場合)
                        If m_Joken.Hyoji_1(i2).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(i2)
                            m_Joken.Hyoji_2.Clear()
                        Else
                            Exit For
                        End If
                    Else
                        If m_Joken.Hyoji_1(i2).JpnNm = "" And _
                           m_Joken.Hyoji_2(i2).JpnNm = "" Then
                            m_Joken.Hyoji_1.RemoveAt(i2)
                            m_Joken.Hyoji_2.RemoveAt(i2)
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If

            ' The work table must exist before the query runs, because the MIKESI_KIN column below
            ' reads it through the KESI alias.
            If m_Joken.NeedKesiSyukei Then '消込集計必要なら一旦テーブルへ書いておく
                If MakeWkTbl_Kesi(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            'データSQL作成------------------------------
            'ソート順、SELECTフィールド定義取得
            Call SetSortDef(sortDefList)

            ' Fixed columns come first; display and key columns are appended after them only if
            ' the same text is not already present.
            selFieldList.Add("B.SUR")
            If m_Joken.ZeiKomi Then
                ' Tax-inclusive amounts. With per-line tax calculation, KIN is ZEIOFF+ZEI.
                ' Otherwise slips whose header TAX_PROC_FL is DenUti use the stored KIN, and other
                ' slips add the bulk tax column to the pre-tax amount.
                If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    selFieldList.Add(" (B.ZEIOFF + B.ZEI) AS KIN")
                    selFieldList.Add("CASE H.TAX_PROC_FL WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN B.KIHON_KIN" &
                                " ELSE (B.KIHON_ZEIOFF+B.KIHON_ZEI) END AS KIHON_KIN")

                Else
                    selFieldList.Add("CASE H.TAX_PROC_FL WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN B.KIN" &
                                " ELSE (B.ZEIOFF+B.IKKATUZEI) END AS KIN")
                    selFieldList.Add("CASE H.TAX_PROC_FL WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN B.KIHON_KIN" &
                                " ELSE (B.KIHON_ZEIOFF+B.KIHON_IKKATUZEI) END AS KIHON_KIN")
                End If
            Else
                ' Without tax inclusion, KIN and KIHON_KIN are just the pre-tax amounts, so the
                ' later columns see the same aliases either way.
                selFieldList.Add(" (B.ZEIOFF) AS KIN")
                selFieldList.Add(" (B.KIHON_ZEIOFF) AS KIHON_KIN")
            End If
            selFieldList.Add("B.GENKA")
            selFieldList.Add("B.KIHON_GENKA")     '基本単位原価
            ' Gross profit adds the normal-unit and base-unit margins. For example, ZEIOFF 1000,
            ' GENKA 600, KIHON_ZEIOFF 200 and KIHON_GENKA 150 give 400+50 = 450.
            selFieldList.Add("(B.ZEIOFF - B.GENKA)+(B.KIHON_ZEIOFF - B.KIHON_GENKA) AS ARARI")
            If m_Joken.NeedKesiSyukei Then
                ' Rows with no match in the reconciliation table get 0 instead of NULL.
                selFieldList.Add("IsNull(KESI.MIKESI_KIN, 0) AS MIKESI_KIN")
            End If
            ' A missing product-type row falls back to the Sonota flag, and the sort for the
            ' breakdown key in SetSortDef uses the same fallback.
            selFieldList.Add(" ISNULL(HNS.HIN_SYU_UTIWAKE_FL, " & CInt(genmHinSyuUtiwakeFl.Sonota) & ") AS HIN_SYU_UTIWAKE_FL")
            selFieldList.Add("'' AS HIN_SYU_UTIWAKE_FL_NM")   '内訳区分名は後で名称にするために取得フラグだけは取っておく

            ' The period columns are appended only when no select entry has exactly that text.
            ' hasField stays True when the entry is absent, and True triggers the Add.
            If m_Joken.NeedKikanFromTo Then
                'FROM TO系フィールドは無ければ追加
                Dim hasField As Boolean = True
                Dim i As Integer
                For i = 0 To selFieldList.Count - 1
                    If selFieldList(i) = "B.KIKAN_FROM" Then
                        hasField = False
                        Exit For
                    End If
                Next
                If hasField Then
                    selFieldList.Add("B.KIKAN_FROM")
                End If
                hasField = True
                For i = 0 To selFieldList.Count - 1
                    If selFieldList(i) = "B.KIKAN_TO" Then
                        hasField = False
                        Exit For
                    End If
                Next
                If hasField Then
                    selFieldList.Add("B.KIKAN_TO")
                End If
            End If

            'SELECT フィールドリスト作成
            Dim i3 As Integer
            Dim strField As String
            ' The duplicate check is an exact string match on the trimmed SQL text. The same
            ' column written with a different alias or spacing is added twice.
            For i3 = 0 To m_Joken.Hyoji_1.Count - 1
                strField = m_Joken.Hyoji_1(i3).fieldSQL.Trim '印字項目
                If strField <> "" Then
                    If selFieldList.IndexOf(strField) < 0 Then
                        selFieldList.Add(strField)
                    End If
                End If
            Next
            For i3 = 0 To m_Joken.Hyoji_2.Count - 1
                strField = m_Joken.Hyoji_2(i3).fieldSQL.Trim '印字項目
                If strField <> "" Then
                    If selFieldList.IndexOf(strField) < 0 Then
                        selFieldList.Add(strField)
                    End If
                End If
            Next
            ' Each key adds both its code expression and its name expression. Keys with empty SQL
            ' (for example the breakdown key, whose column is already selected) add nothing.
            For i3 = 0 To sortDefList.Count - 1     'キー情報
                strField = sortDefList(i3).KeyCd_SQL.Trim
                If strField.Trim <> "" Then
                    If selFieldList.IndexOf(strField) < 0 Then
                        selFieldList.Add(strField)
                    End If
                End If
                strField = sortDefList(i3).KeyNm_SQL.Trim
                If strField <> "" Then
                    If selFieldList.IndexOf(strField) < 0 Then
                        selFieldList.Add(strField)
                    End If
                End If
            Next

            ' H.DATA_NO is always the first column, and every later entry is written with a
            ' leading comma.
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" H.DATA_NO")
            For i3 = 0 To selFieldList.Count - 1
                SQL.AppendLine(" ," & selFieldList(i3))
            Next

            'テーブル
            SQL.AppendLine("FROM ")
            ' The join text must supply every alias used in the select list, including B, H, HNS,
            ' and KESI when reconciliation is needed. The company condition after the WHERE text
            ' is appended with no connector, so the condition text must end ready to take another
            ' term.
            SQL.Append(MakeJoinTblSQL())

            'WHERE　条件作成
            SQL.Append("WHERE " & MakeJokenSQL(False, False))

            '得意先マスタで会社が主キーでなくなったので、会社で絞らないと想定外の結果を取得してしまう 2020/02/14
            SQL.AppendLine(" H.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")


            'ORDER BY
            SQL.Append("ORDER BY ")
            Dim j As Integer
            ' Keys 1 to 3 map to sortDefList indexes 0 to 2. This depends on SetSortDef adding
            ' exactly one entry per key in order.
            For j = 1 To 3  'ソートは項目3つ
                ' A blank key clears its result-column names so later code knows the key is
                ' unused. ColNm_KeyIsDate is left unchanged here.
                If m_Joken.Key(j) = "" Then
                    m_Joken.ColNm_Key(j) = ""
                    m_Joken.ColNm_KeyRm(j) = ""

                Else
                    ' A comma separator is written before every key except key 1.
                    If j <> 1 Then
                        SQL.Append(", ")
                    End If
                    ' For keys whose Sort_SQL holds several terms, such as the order-number key,
                    ' this ASC applies only to the last term, because the earlier terms carry
                    ' their own ASC.
                    SQL.Append(sortDefList(j - 1).Sort_SQL & " ASC ")
                    ' These names match the aliases in the select list, so that later code can
                    ' read the key code and name columns from the result table.
                    m_Joken.ColNm_Key(j) = sortDefList(j - 1).KeyCd_FieldNm.Trim
                    m_Joken.ColNm_KeyRm(j) = sortDefList(j - 1).KeyNm_FieldNm.Trim
                    m_Joken.ColNm_KeyIsDate(j) = sortDefList(j - 1).isDate
                End If
            Next
            ' The slip number and line number break ties within equal keys, so that lines of one
            ' slip stay together in line order.
            SQL.AppendLine(", H.DATA_NO ASC, B.LINE_NO ASC ")

            'SQL実行
            If FK01.gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "") < 0 Then
                ' Only this message is set here, and the return value stays -255.
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            '内訳区分名称をセット
            If SetMeisai_UtiwakeNm(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                ' The helper is expected to have set PO_ErrMsg, and the return value stays -255.
                Exit Function
            End If

            GetData = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gets this module's type
            ' and GetData's name after the exception text.
            Dim stack As New StackTrace()
            Dim sf As StackFrame = stack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 抽出条件毎のソート順KEY指定SQL　、SELECTフィールドリスト、情報変数をセット
    ''' </summary>
    ''' <param name="PO_sortDefList">ソート順KEY指定SQL　、SELECTフィールドリストがセットされる</param>
    ''' <remarks></remarks>
    Public Sub SetSortDef(ByRef PO_sortDefList As List(Of MeisaiSortDef))

        'キー１～３の並び順とセレクトフィールド(コード・名称)を取得
        Dim ksKey As String
        ' Runs exactly three times, i = 1 to 3, and appends one entry every time. An unrecognised
        ' or blank key still adds an entry holding only the Initialize defaults, which keeps the
        ' indexes lined up for GetData.
        Dim i As Integer = 1
        Do
            Dim sortDef As New MeisaiSortDef
            sortDef.Initialize()

            ' Select Case takes the first matching case. If a configured product-category label
            ' equals one of the literal labels above it, the literal case wins.
            ksKey = m_Joken.Key(i)
            Select Case ksKey
                Case "得意先"
                    sortDef.KeyCd_SQL = "H.TOKSK_CD"
                    sortDef.KeyNm_SQL = "ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM"
                    sortDef.Sort_SQL = "H.TOKSK_CD"
                    sortDef.KeyCd_FieldNm = "TOKSK_CD"
                    sortDef.KeyNm_FieldNm = "TOKSK_RM"

                Case "現場"
                    ' The customer code and site code are joined, so that equal site codes under
                    ' different customers stay separate groups.
                    sortDef.KeyCd_SQL = "(H.TOKSK_CD + H.GENBA_CD) AS TOKSK_GENBA_CD"
                    sortDef.KeyNm_SQL = "IsNull(GE.GENBA_RM, ' ') AS GENBA_RM"
                    sortDef.Sort_SQL = "(H.TOKSK_CD + H.GENBA_CD)"
                    sortDef.KeyCd_FieldNm = "TOKSK_GENBA_CD"
                    sortDef.KeyNm_FieldNm = "GENBA_RM"

                Case "倉庫"
                    sortDef.KeyCd_SQL = "B.SOUKO_CD"
                    sortDef.KeyNm_SQL = "ISNULL(SO.SOUKO_RM, ' ') AS SOUKO_RM"
                    sortDef.Sort_SQL = "B.SOUKO_CD"
                    sortDef.KeyCd_FieldNm = "SOUKO_CD"
                    sortDef.KeyNm_FieldNm = "SOUKO_RM"

                Case "商品"
                    sortDef.KeyCd_SQL = "B.HIN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(HN.HIN_RM, ' ') AS HIN_RM"
                    sortDef.Sort_SQL = "B.HIN_CD"
                    sortDef.KeyCd_FieldNm = "HIN_CD"
                    sortDef.KeyNm_FieldNm = "HIN_RM"

                Case "売上日"
                    sortDef.KeyCd_SQL = "H.DEN_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.DEN_YMD"
                    sortDef.KeyCd_FieldNm = "DEN_YMD"
                    sortDef.KeyNm_FieldNm = "DEN_YMD"
                    sortDef.isDate = True

                Case "売上年月"
                    sortDef.KeyCd_SQL = "LEFT(H.DEN_YMD,6)"
                    sortDef.KeyNm_SQL = "LEFT(H.DEN_YMD, 6) AS DEN_YM"
                    sortDef.Sort_SQL = "LEFT(H.DEN_YMD,6)"
                    sortDef.KeyCd_FieldNm = "DEN_YM"
                    sortDef.KeyNm_FieldNm = "DEN_YM"
                    sortDef.isDate = True

                Case "請求締日"
                    sortDef.KeyCd_SQL = "H.SIME_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.SIME_YMD"
                    sortDef.KeyCd_FieldNm = "SIME_YMD"
                    sortDef.KeyNm_FieldNm = "SIME_YMD"
                    sortDef.isDate = True

                Case "伝票No"
                    sortDef.KeyCd_SQL = "H.DEN_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.DEN_NO"
                    sortDef.KeyCd_FieldNm = "DEN_NO"
                    sortDef.KeyNm_FieldNm = "DEN_NO"

                Case "受注No"
                    ' Shows the order number with a three-digit zero-padded line number. For
                    ' example, JYU_NO 'A100' and LINE_NO 5 give 'A100-005'. A NULL line number
                    ' gives an empty string, and RIGHT then leaves '000'.
                    sortDef.KeyCd_SQL = "(H.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3)) AS JYU_LINE_NO" '受注NO-行NO表示
                    sortDef.KeyNm_SQL = "H.JYU_NO"
                    ' Sorts by the real line number rather than the padded text. GetData appends
                    ' the final ASC after JB.LINE_NO.
                    sortDef.Sort_SQL = "H.JYU_NO ASC, JB.LINE_NO" '受注NO-行NO表示
                    sortDef.KeyCd_FieldNm = "JYU_LINE_NO"
                    sortDef.KeyNm_FieldNm = "JYU_NO"

                Case "配達日"
                    sortDef.KeyCd_SQL = "H.HAIT_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.HAIT_YMD"
                    sortDef.KeyCd_FieldNm = "HAIT_YMD"
                    sortDef.KeyNm_FieldNm = "HAIT_YMD"
                    sortDef.isDate = True


                Case "期間FROM"
                    sortDef.KeyCd_SQL = "B.KIKAN_FROM"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "B.KIKAN_FROM"
                    sortDef.KeyCd_FieldNm = "KIKAN_FROM"
                    sortDef.KeyNm_FieldNm = "KIKAN_FROM"
                    sortDef.isDate = True

                Case "期間TO"
                    sortDef.KeyCd_SQL = "B.KIKAN_TO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "B.KIKAN_TO"
                    sortDef.KeyCd_FieldNm = "KIKAN_TO"
                    sortDef.KeyNm_FieldNm = "KIKAN_TO"
                    sortDef.isDate = True

                Case "種別"
                    sortDef.KeyCd_SQL = "B.HIN_SYU_CD"
                    sortDef.KeyNm_SQL = "ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM"
                    sortDef.Sort_SQL = "B.HIN_SYU_CD"
                    sortDef.KeyCd_FieldNm = "HIN_SYU_CD"
                    sortDef.KeyNm_FieldNm = "HIN_SYU_RM"

                Case "配達区分"
                    sortDef.KeyCd_SQL = "B.HAIT_KBN"
                    sortDef.KeyNm_SQL = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM"
                    sortDef.Sort_SQL = "B.HAIT_KBN"
                    sortDef.KeyCd_FieldNm = "HAIT_KBN"
                    sortDef.KeyNm_FieldNm = "HAIT_KBN_NM"

                Case "内訳区分"
                    sortDef.KeyCd_SQL = ""
                    sortDef.KeyNm_SQL = ""
                    ' KeyCd_SQL is empty because GetData always selects HIN_SYU_UTIWAKE_FL. The
                    ' name column is selected as an empty placeholder and filled afterwards by
                    ' SetMeisai_UtiwakeNm.
                    sortDef.Sort_SQL = "ISNULL(HNS.HIN_SYU_UTIWAKE_FL, " & CInt(genmHinSyuUtiwakeFl.Sonota) & ")"
                    sortDef.KeyCd_FieldNm = "HIN_SYU_UTIWAKE_FL"
                    sortDef.KeyNm_FieldNm = "HIN_SYU_UTIWAKE_FL_NM"
                    '2022/11/07
                Case "検収No"
                    ' The number is right-aligned in a nine-character space-padded field for
                    ' display. For example, 123 becomes six spaces followed by '123'. The sort
                    ' still uses the numeric column and the detail sequence.
                    sortDef.KeyCd_SQL = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D53.KENSYU_NO), ''), 9)  AS KENSYU_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "D53.KENSYU_NO ASC , B.KENSYU_MEI_SEQ"
                    sortDef.KeyCd_FieldNm = "KENSYU_NO"
                    sortDef.KeyNm_FieldNm = "KENSYU_NO"
                Case "整備売上No"
                    sortDef.KeyCd_SQL = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D57.SEIBIURI_NO), ''), 9)  AS SEIBIURI_NO"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "D57.SEIBIURI_NO ASC , B.SEIBIURI_MEI_SEQ ASC, B.SEIBIURI_LINE_NO"
                    sortDef.KeyCd_FieldNm = "SEIBIURI_NO"
                    sortDef.KeyNm_FieldNm = "SEIBIURI_NO"
                    '2022/11/07
                Case "返却日"
                    sortDef.KeyCd_SQL = "H.HENK_YMD"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "H.HENK_YMD"
                    sortDef.KeyCd_FieldNm = "HENK_YMD"
                    sortDef.KeyNm_FieldNm = "HENK_YMD"
                    sortDef.isDate = True

                Case "商品カナ名"
                    sortDef.KeyCd_SQL = "ISNULL(HN.HIN_KM, ' ') AS HIN_KM"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "HN.HIN_KM"
                    sortDef.KeyCd_FieldNm = "HIN_KM"
                    sortDef.KeyNm_FieldNm = "HIN_KM"

                ' These case labels come from configured category names and are compared at run
                ' time. Each category key selects its own join alias and column aliases numbered 1
                ' to 3.
                Case FK01.gstrHIN_BNR1
                    sortDef.KeyCd_SQL = "ISNULL(HNB1.HIN_BNR_CD, ' ') AS HIN_BNR_CD1"
                    sortDef.KeyNm_SQL = "ISNULL(HNB1.HIN_BNR_NM, ' ') AS HIN_BNR_NM1"
                    sortDef.Sort_SQL = "HNB1.HIN_BNR_CD"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD1"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM1"

                Case FK01.gstrHIN_BNR2
                    sortDef.KeyCd_SQL = "ISNULL(HNB2.HIN_BNR_CD, ' ') AS HIN_BNR_CD2"
                    sortDef.KeyNm_SQL = "ISNULL(HNB2.HIN_BNR_NM, ' ') AS HIN_BNR_NM2"
                    sortDef.Sort_SQL = "HNB2.HIN_BNR_CD"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD2"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM2"

                Case FK01.gstrHIN_BNR3
                    sortDef.KeyCd_SQL = "ISNULL(HNB3.HIN_BNR_CD, ' ') AS HIN_BNR_CD3"
                    sortDef.KeyNm_SQL = "ISNULL(HNB3.HIN_BNR_NM, ' ') AS HIN_BNR_NM3"
                    sortDef.Sort_SQL = "HNB3.HIN_BNR_CD"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD3"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM3"

                Case "商品分類全て"
                    sortDef.KeyCd_SQL = " ("
                    sortDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD1, ' ')  + ' ' + "
                    sortDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD2, ' ')  + ' ' + "
                    sortDef.KeyCd_SQL &= "ISNULL(HN.HIN_BNR_CD3, ' ')) AS HIN_BNR_CD_ALL"

                    sortDef.KeyNm_SQL = " ("
                    sortDef.KeyNm_SQL &= "ISNULL(HNB1.HIN_BNR_NM, ' ')  + ' ' + "
                    sortDef.KeyNm_SQL &= "ISNULL(HNB2.HIN_BNR_NM, ' ')  + ' ' + "
                    sortDef.KeyNm_SQL &= "ISNULL(HNB3.HIN_BNR_NM, ' ')) AS HIN_BNR_NM_ALL"

                    ' Sorts by the select-list alias rather than repeating the concatenation,
                    ' which SQL Server accepts when the alias stands alone in ORDER BY.
                    sortDef.Sort_SQL = "HIN_BNR_CD_ALL"
                    sortDef.KeyCd_FieldNm = "HIN_BNR_CD_ALL"
                    sortDef.KeyNm_FieldNm = "HIN_BNR_NM_ALL"

                Case "担当者"
                    sortDef.KeyCd_SQL = "H.TAN_CD"
                    sortDef.KeyNm_SQL = "ISNULL(TN.TAN_RM, ' ') AS TAN_RM"
                    sortDef.Sort_SQL = "H.TAN_CD"
                    sortDef.KeyCd_FieldNm = "TAN_CD"
                    sortDef.KeyNm_FieldNm = "TAN_RM"

                Case "事業所"
                    sortDef.KeyCd_SQL = "H.JIGYOU_CD"
                    sortDef.KeyNm_SQL = "ISNULL(JG.JIGYOU_RM, ' ') AS JIGYOU_RM"
                    sortDef.Sort_SQL = "H.JIGYOU_CD"
                    sortDef.KeyCd_FieldNm = "JIGYOU_CD"
                    sortDef.KeyNm_FieldNm = "JIGYOU_RM"

                Case "入金ｸﾞﾙｰﾌﾟ"
                    sortDef.KeyCd_SQL = "TK.NYUKIN_GRP_KBN"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "TK.NYUKIN_GRP_KBN"
                    sortDef.KeyCd_FieldNm = "NYUKIN_GRP_KBN"
                    sortDef.KeyNm_FieldNm = "NYUKIN_GRP_KBN"

                Case "税区分"
                    sortDef.KeyCd_SQL = "B.KAZEI_CD"
                    sortDef.KeyNm_SQL = "ISNULL(KZ.KAZEI_RM, ' ') AS KAZEI_RM "
                    sortDef.Sort_SQL = "B.KAZEI_CD"
                    sortDef.KeyCd_FieldNm = "KAZEI_CD"
                    sortDef.KeyNm_FieldNm = "KAZEI_RM"

                Case "税率"
                    sortDef.KeyCd_SQL = "B.ZEIRIT"
                    sortDef.KeyNm_SQL = ""
                    sortDef.Sort_SQL = "B.ZEIRIT"
                    sortDef.KeyCd_FieldNm = "ZEIRIT"
                    sortDef.KeyNm_FieldNm = "ZEIRIT"


                Case "仕入先"
                    sortDef.KeyCd_SQL = "B.SIRSK_CD"
                    sortDef.KeyNm_SQL = "ISNULL(SK.SIRSK_RM, ' ') AS SIRSK_RM"
                    sortDef.Sort_SQL = "B.SIRSK_CD"
                    sortDef.KeyCd_FieldNm = "SIRSK_CD"
                    sortDef.KeyNm_FieldNm = "SIRSK_RM"

            End Select

            'データセットしたSQLを作成するためにリストに入れる
            PO_sortDefList.Add(sortDef)

            ' The loop exits once i passes 3, after the third entry has been added.
            i = i + 1
        Loop Until i > 3

    End Sub

    ''' <summary>
    ''' [請求期間FROM TO]の表示が必要かどうかを判定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Hantei_NeedKikanFromTo()

        Dim i As Integer
        ' Cleared first so that a match from earlier conditions cannot carry over. GetData calls
        ' this before trimming blank display items, so the trimmed items still count.
        m_Joken.NeedKikanFromTo = False
        For i = 0 To m_Joken.Hyoji_1.Count - 1
            If m_Joken.Hyoji_1(i).ID = "請求期間" Then
                m_Joken.NeedKikanFromTo = True
                Exit For
            End If
        Next
        ' The second row is checked only when the first row had no billing-period item.
        If Not m_Joken.NeedKikanFromTo Then
            For i = 0 To m_Joken.Hyoji_2.Count - 1
                If m_Joken.Hyoji_2(i).ID = "請求期間" Then
                    m_Joken.NeedKikanFromTo = True
                    Exit For
                End If
            Next
        End If

    End Sub

End Module
