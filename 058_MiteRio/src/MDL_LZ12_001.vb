' Builds T-SQL text and runs it through gcnnMain.ExecuteAdapter to gather the rows and opening
' balances of a stock ledger. GetData clears m_ds and then calls the Read functions in a set
' order. Each of them sends a query that returns the same 31 columns, DENPYO_TYPE to BIKOU, under
' the table name "Hassei". The three GetZandaka functions fill a caller's DataSet with opening
' balances, either per warehouse and item or per warehouse, item and KANRI_NO. All queries take
' their filters from m_Joken, whose ZaikoHyoji picks the readers and the balance formula, and each
' function returns 0 or -255 with its reason in PO_ErrMsg.
Imports System.Text

Module MDL_LZ12_001

    ''' <summary>
    ''' Target of GetData and of every Read function, which all pass it to ExecuteAdapter with the
    ''' table name "Hassei". It must hold a DataSet before GetData runs, because GetData calls
    ''' m_ds.Tables.Clear() at once. A Nothing value raises a NullReferenceException inside the Try,
    ''' and the Catch turns that into a -255 return.
    ''' </summary>
    Public m_ds As DataSet
    Public m_dsZan As DataSet

    ''' <summary>
    ''' Filter set that every query in this module reads through m_Joken. A string field adds its
    ''' condition only when it is not "", so "" means no restriction on that column. Visual Basic
    ''' compares Nothing &lt;&gt; "" as False, so Nothing strings are skipped too. KikanFr and
    ''' KikanTo are the exception: they are always written into the SQL.
    ''' </summary>
    Public Structure Joken
        Public Tyohyo As TyohyoSyu      '帳票種類
        ''' <summary>
        ''' Period bounds, written between quotes into BETWEEN (inclusive at both ends) and into
        ''' &lt; and &lt;= tests. These are string comparisons, so KikanFr and KikanTo must share
        ''' the fixed-width layout of the date columns they meet for string order to match calendar
        ''' order. After Initialize both are "", and BETWEEN '' AND '' then matches only empty
        ''' dates.
        ''' </summary>
        Public KikanFr As String        '対象年月FROM
        Public KikanTo As String        '対象年月TO
        ''' <summary>
        ''' Warehouse filter. The column it tests differs by query: R31.SOUKO_CD for ledger rows,
        ''' B.SOUKO_CD or H.SOUKO_CD for document tables, KH.SOUKO_CD in ReadSeibi, and a CASE on
        ''' the header DENKU_CD in the two ReadNsk functions. In each case it is the column that
        ''' query returns as SOUKO_CD.
        ''' </summary>
        Public SoukoCd As String
        Public HinCd As String
        ''' <summary>
        ''' Compared through an N'' Unicode literal. Ledger queries test it against R31.KANRI_NO,
        ''' and document readers test it against the KIKAKU column, which they also return as
        ''' KANRI_NO.
        ''' </summary>
        Public KanriNo As String
        ''' <summary>
        ''' Selects the mode. EigyoZaiko makes GetData call ReadUri_Syukka and ReadSeibi, and makes
        ''' ReadKensyu add its E11 part. Any other value makes GetData call ReadKensyu_Cyobo twice
        ''' instead. GetZandaka and GetZandaka_Tanpin_Eigyo also branch on it.
        ''' </summary>
        Public ZaikoHyoji As ZaikoHyouji    '在庫欄表示
        Public HinKbn1 As String
        ''' <summary>
        ''' Each of HinKbn1 to HinKbn5 that is not "" adds an equality test on the matching HIN_KBN
        ''' column of the item master. The tests are joined with AND, so a row must match every code
        ''' given.
        ''' </summary>
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        ''' <summary>
        ''' The Read functions compare it with FKDef.genmZaikoKjn.HaitYmd to choose a date column.
        ''' The balance functions compare it with 0: 0 selects DEN_YMD and any other value selects
        ''' INOUT_YMD.
        ''' </summary>
        Public Hiduke As FKDef.genmZaikoKjn      '日付記準
        ''' <summary>
        ''' GetData calls ReadNsk_Nyuko and ReadNsk_Syukko only when this is True.
        ''' </summary>
        Public NskData As Boolean  '入出庫データを集計する
        '除外オプション
        Public Jogai_Hassei0 As Boolean     '期間中に発生のないデータ除外
        Public Jogai_EndZan0 As Boolean     '期間終了時残高ゼロのデータを除外
        Public Jogai_All0 As Boolean        '明細すべてゼロのデータを除外
        '出力対象倉庫
        Public SoukoKbn_Jisya As Boolean       '自社在庫
        ''' <summary>
        ''' The four SoukoKbn flags act as a set. When all four are True, every query skips the
        ''' warehouse-kind condition. Otherwise each True flag adds one SOUKO_KBN alternative to an
        ''' OR list. If all four are False the list stays empty, and again no condition is added.
        ''' </summary>
        Public SoukoKbn_ZaikoNotNeed As Boolean  '在庫不要倉庫
        Public SoukoKbn_Azuke As Boolean
        Public SoukoKbn_Azukari As Boolean
        ''' <summary>
        ''' When False, each query adds a ZAIKO_YOUHI = genmZaikoYouhi.Need test on the item master.
        ''' When True, the Read and Tanpin queries leave that test out, but GetZandaka writes an
        ''' unconditional copy of it anyway.
        ''' </summary>
        Public ZaikoYou_All As Boolean   '在庫用全件

        ''' <summary>
        ''' Sets the default filter: code report, CyoboZaiko mode, Hiduke from FK01.gunyZAIKO_KJN,
        ''' the ReadNsk calls enabled, no text filters, and only SoukoKbn_Jisya set among the
        ''' warehouse flags. With those flags each query writes a single alternative, "(SO.SOUKO_KBN
        ''' = &lt;Jisya value&gt;) AND", so the defaults limit output to that warehouse kind.
        ''' KikanFr and KikanTo stay "" and have to be set before any query runs.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.Cd
            KikanFr = ""
            KikanTo = ""
            SoukoCd = ""
            HinCd = ""
            KanriNo = ""
            ZaikoHyoji = ZaikoHyouji.CyoboZaiko
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            Hiduke = FK01.gunyZAIKO_KJN
            NskData = True
            Jogai_Hassei0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = False
            SoukoKbn_Jisya = True
            SoukoKbn_ZaikoNotNeed = False
            SoukoKbn_Azuke = False
            SoukoKbn_Azukari = False

            ' With this default, every Read query keeps only items whose ZAIKO_YOUHI equals
            ' genmZaikoYouhi.Need.
            ZaikoYou_All = False
        End Sub
    End Structure

    '伝票種別 ※表示順
    Enum denTypeNo
        ''' <summary>
        ''' Members take positions 0 to 10 in this order, and every reader writes its DENPYO_TYPE from
        ''' its member: ReadKaisi 0, ReadSir 1, ReadNsk_Nyuko 2, ReadKensyu 3, ReadKensyu_Cyobo
        ''' 4, ReadSeibi 5, ReadSeibi_Cyobo 6, ReadUri_Syukka 7, ReadUri_Hanbai 8, ReadNsk_Syukko 9
        ''' and ReadJokyaku 10. Inserting or reordering a member changes what those numbers mean.
        ''' </summary>
        KaisiZaiko
        Sir
        Nyuko
        Kensyu
        KensyuChobo

        SeibiEnd
        SeibiEndChobo

        ''' <summary>
        ''' Written only by ReadUri_Syukka, whose quantity goes into KASI_SUR. Uri, written by
        ''' ReadUri_Hanbai, carries its quantity in URI_SUR instead.
        ''' </summary>
        Kasi
        Uri
        Syukko

        Jokyaku

    End Enum

    ''' <summary>
    ''' In this module only GetZandaka reads Tyohyo. Cd returns HIN_KM as '', and every value except
    ''' Km sorts by SOUKO_CD then HIN_CD. Km returns the master HIN_KM and sorts by it. Cd is the
    ''' Initialize default.
    ''' </summary>
    Enum TyohyoSyu
        Cd
        Km
        CdTanpin
    End Enum

    ''' <summary>
    ''' Chooses between two ways of building the ledger. GetData, ReadKensyu, GetZandaka and
    ''' GetZandaka_Tanpin_Eigyo branch on it, and Initialize picks CyoboZaiko.
    ''' </summary>
    Enum ZaikoHyouji
        EigyoZaiko
        CyoboZaiko
    End Enum

    'SQL文字列リテラル用のエスケープ
    Private Function SqlEsc(ByVal value As String) As String
        ' Turns Nothing into "" and doubles every single quote, so "ab'c" becomes "ab''c". Every
        ' caller places the result between single quotes (or N''), where a doubled quote reads as
        ' one literal quote. No other character is changed, so the result only fits inside such a
        ' literal.
        Return If(value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs the Read functions in order against m_ds, checking each return before starting the
    ''' next. A negative return ends the Try with RtnVal still -255 and PO_ErrMsg holding that
    ''' reader's message, and no later reader runs. The two ReadKensyu_Cyobo calls run only when
    ''' ZaikoHyoji is not EigyoZaiko. ReadUri_Syukka and ReadSeibi run only when it is, and the
    ''' ReadNsk pair only when NskData is True. All other readers always run.
    ''' </summary>
    Function GetData(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try
            ' Cleared here so a successful run leaves it "", and each reader clears it again on
            ' entry. The m_ds.Tables.Clear() that follows removes every table from the previous
            ' run, so no earlier rows remain in m_ds when the readers start.
            PO_ErrMsg = ""

            'DataSetの初期化
            m_ds.Tables.Clear()

            '開始在庫
            If ReadKaisi(PO_ErrMsg) < 0 Then Exit Try

            '仕入
            If ReadSir(PO_ErrMsg) < 0 Then Exit Try

            '売上（販売）
            If ReadUri_Hanbai(PO_ErrMsg) < 0 Then Exit Try

            '検収
            If ReadKensyu(PO_ErrMsg) < 0 Then Exit Try

            '検収のうち帳簿入出庫（検収の入出庫）
            If m_Joken.ZaikoHyoji <> ZaikoHyouji.EigyoZaiko Then
                '入庫
                If ReadKensyu_Cyobo(PO_ErrMsg, 2) < 0 Then Exit Try
                '出庫
                If ReadKensyu_Cyobo(PO_ErrMsg, 1) < 0 Then Exit Try
            End If

            '売上（出荷） 売上だけが在庫と直接関係する　2019/06/29
            If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                ' Mirrors the ReadKensyu_Cyobo condition above: EigyoZaiko mode reads shipments
                ' through ReadUri_Syukka and skips the ledger inspection moves, and the other mode
                ' does the reverse. The ReadKensyu_Cyobo calls pass 2 then 1. Any value other than
                ' 1 reads 'E13' ledger rows into SYU_SUR, and 1 reads 'E12' rows into NYU_SUR.
                If ReadUri_Syukka(PO_ErrMsg) < 0 Then Exit Try
            End If

            '整備完了 整備完了の場合、売上の重複が起こる（うまく合わない。売上は完全に外すべきか　2019/06/29)
            If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                ' Only ReadSeibi depends on the mode. The two ReadSeibi_Cyobo calls that follow
                ' run in both modes: 2 adds the 'F13' rows with SYU_SUR, and 1 adds the 'F12' rows
                ' with NYU_SUR. ReadJokyaku, the last step, also runs unconditionally.
                If ReadSeibi(PO_ErrMsg) < 0 Then Exit Try
            End If

            '整備完了のうち帳簿入出庫（整備完了の入出庫）
            '入庫
            If ReadSeibi_Cyobo(PO_ErrMsg, 2) < 0 Then Exit Try
            '出庫
            If ReadSeibi_Cyobo(PO_ErrMsg, 1) < 0 Then Exit Try


            '入出庫データ利用の場合
            If m_Joken.NskData = True Then
                '入庫
                If ReadNsk_Nyuko(PO_ErrMsg) < 0 Then Exit Try
                '出庫
                If ReadNsk_Syukko(PO_ErrMsg) < 0 Then Exit Try
            End If

            '除却
            If ReadJokyaku(PO_ErrMsg) < 0 Then Exit Try

            ' Reached only after ReadJokyaku, the final reader, has returned 0.
            RtnVal = 0

        Catch ex As Exception

            ' A new StackTrace is taken here, so frame 0 is GetData itself rather than the code
            ' that threw. The message therefore names this module and function wherever the
            ' exception came from. Every function below repeats this pattern for its own name.
            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            ' Message layout: the exception text, a blank line, the module's type name, a line
            ' break and the function name.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ' Returns 0 on success and -255 on any failure; on failure, callers read PO_ErrMsg for the
        ' reason.
        GetData = RtnVal

    End Function

    ''' <summary>
    ''' Selects R31_SOUKO_HIN rows whose HIN_SYU_BNR equals genmHinSyuBnr.SystemUse_KaisiZai and
    ''' whose date lies in the period, as DENPYO_TYPE KaisiZaiko rows. The quantity goes into
    ''' NYU_SUR and MI_SEIBI_SUR into MISEIBI_SUR. Constant labels and zeros fill the document
    ''' columns.
    ''' </summary>
    Function ReadKaisi(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.KaisiZaiko) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" '' AS DATA_TYPE,")
            SQL.AppendLine(" R31.SOUKO_CD, ")
            SQL.AppendLine(" R31.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            '帳票区分において、発生期範囲を売上日付で指定か、納品/納車日で指定するかを選択可能である。
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                ' The WHERE clause repeats this choice, so YMD always shows the column that was
                ' tested against the period.
                SQL.AppendLine(" R31.INOUT_YMD AS YMD, ")
            Else
                SQL.AppendLine(" R31.DEN_YMD AS YMD, ")
            End If
            ' These rows come from no document, so the four numbering columns are 0 and the labels
            ' below are constant strings. The column list still matches the other readers, so all
            ' results share one layout.
            SQL.AppendLine(" 0 AS DATA_NO,")
            SQL.AppendLine(" 0 AS DEN_NO,")
            SQL.AppendLine(" 0 AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" '開始入' AS DENKU_RM,")
            SQL.AppendLine(" '開始在庫'AS SAKI_NM,")
            SQL.AppendLine(" '' AS SAKI_NM2,")
            SQL.AppendLine(" R31.KANRI_NO AS KANRI_NO, ")
            ' TANKA takes ZEIOFF from the ledger row rather than a price from a document.
            SQL.AppendLine(" R31.ZEIOFF AS TANKA,")         '開始残高金額
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            ' The quantity and the separate MI_SEIBI_SUR count are passed through as stored, with
            ' no sign change.
            SQL.AppendLine(" R31.SUR AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" R31.MI_SEIBI_SUR AS MISEIBI_SUR,")
            SQL.AppendLine(" '' AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" '' AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO, ")
            SQL.AppendLine(" '' AS BIKOU ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" R31_SOUKO_HIN AS R31 ")
            ' Both master joins are INNER. A ledger row whose HIN_CD or SOUKO_CD has no master row
            ' for gstrKaiCd is therefore never returned, even when no item or warehouse filter is
            ' set.
            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  HN.HIN_CD = R31.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
            SQL.AppendLine(" SO.SOUKO_CD = R31.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE")
            ' Membership is decided by HIN_SYU_BNR on the ledger row itself, not on the item
            ' master.
            SQL.AppendLine(" R31.HIN_SYU_BNR  = " & CInt(FKDef.genmHinSyuBnr.SystemUse_KaisiZai) & " AND")
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                SQL.AppendLine(" (R31.INOUT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            Else
                SQL.AppendLine(" (R31.DEN_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            End If
            ' Each optional filter ends with AND, leaving the chain open for the next one, and the
            ' KAISYA_CD test at the end closes it. A new filter must take the same form and come
            ' before the KAISYA_CD line.
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            ' The item master is INNER joined in this reader, so every candidate row has a
            ' ZAIKO_YOUHI value to test.
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            ' Entered unless all four flags are True. Example: with Jisya and Azuke True and the
            ' other two False, it appends "(SO.SOUKO_KBN = <Jisya value> OR SO.SOUKO_KBN = <Azuke
            ' value>) AND", one alternative per line. With all four False the builder stays empty
            ' and nothing is appended, which keeps every warehouse kind, just as all four True
            ' does.
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    ' Append, unlike AppendLine, leaves ") AND" without a line break. The next
                    ' line starts with a space, which keeps AND apart from the following column
                    ' name.
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            ' Closes the WHERE chain and limits R31 to the current company.
            SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' ExecuteAdapter signals failure with a negative return. This message then replaces
            ' PO_ErrMsg, and the function returns -255.
            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（開始在庫）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadKaisi = RtnVal

    End Function

    ''' <summary>
    ''' Selects D32_SIR_BD detail lines with their D31_SIR_HD header as DENPYO_TYPE Sir rows, one
    ''' per detail line, with B.SUR in SIR_SUR and B.TANKA as TANKA. Unlike ReadKaisi, the item and
    ''' warehouse masters are LEFT joined. Lines without an item master row are dropped only when an
    ''' HN test (the ZAIKO_YOUHI test or a HinKbn filter) is added.
    ''' </summary>
    Function ReadSir(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255


        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Sir) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" '1' AS DATA_TYPE,")
            SQL.AppendLine(" B.SOUKO_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            '帳票区分において、発生期範囲を売上日付で指定か、納品/納車日で指定するかを選択可能である。
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                '2019/07/20 受領日を期待どおり出力するように修正 ヘッダレコードの日付を参照
                SQL.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")
            Else
                ' In the HaitYmd branch, YMD is the header HAIT_YMD, or DEN_YMD when HAIT_YMD is
                ' ''. This branch always uses DEN_YMD.
                SQL.AppendLine(" H.DEN_YMD AS YMD, ")
            End If
            SQL.AppendLine(" H.DATA_NO,")
            SQL.AppendLine(" H.DEN_NO,")
            SQL.AppendLine(" B.MEI_SEQ,")
            SQL.AppendLine(" B.LINE_NO,")
            SQL.AppendLine(" DN.DENKU_RM,")
            SQL.AppendLine(" SK.SIRSK_RM AS SAKI_NM,")
            SQL.AppendLine(" '' AS SAKI_NM2,")
            ' The detail line's KIKAKU is returned as KANRI_NO, and the KanriNo filter tests the
            ' same column.
            SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
            SQL.AppendLine(" B.TANKA AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" B.SUR AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            ' Defaults to a single space rather than '' when no M62_HIN_SYU row matches.
            SQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO, ")
            SQL.AppendLine(" B.BIKOU ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D31_SIR_HD AS H ")
            ' Joined on DATA_NO, so each header yields one output row per detail line of the
            ' company.
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ここから2015/06/18

            SQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.NormalLine) & " AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("LEFT JOIN D21_HTU_HD AS HH ON HH.HDATA_NO = H.HDATA_NO AND HH.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("LEFT JOIN D22_HTU_BD AS HB ON HB.HDATA_NO = B.HDATA_NO AND HB.HMEI_SEQ = B.HMEI_SEQ AND HB.KAISYA_CD = '" & gstrKaiCd & "' ")

            'ここまで2015/06/18

            SQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            SQL.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' SO is LEFT joined and read only by the warehouse-kind test. That test sits in WHERE,
            ' so a line whose warehouse has no master row fails it. Whenever the test is added,
            ' such lines are dropped as though the join were INNER.
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            SQL.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' INNER join with ZAIK_FUGO <> 0 in the ON clause: only lines whose DENKU_CD is listed
            ' for the company with a nonzero ZAIK_FUGO survive.
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            SQL.AppendLine(" DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS SB ON")
            SQL.AppendLine(" SB.HIN_SYU_CD = B.HIN_SYU_CD AND ")
            SQL.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE")
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                ' Mirrors the YMD choice: a header with HAIT_YMD '' is kept when DEN_YMD falls in
                ' the period, and any other header when HAIT_YMD does. Example: HAIT_YMD '' with
                ' DEN_YMD inside the period passes and shows DEN_YMD. HAIT_YMD after KikanTo is
                ' dropped even when DEN_YMD lies inside.
                SQL.AppendLine(" ((H.HAIT_YMD = '' AND  (H.DEN_YMD  BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "')) OR (H.HAIT_YMD <> '' AND (H.HAIT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "'))) AND ")
            Else
                SQL.AppendLine(" (H.DEN_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            End If
            ' Tested on the detail line's SOUKO_CD, the same column returned as SOUKO_CD.
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            ' Only the header's company is tested here; the detail and master tables are limited
            ' to the company inside their join conditions.
            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（仕入）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadSir = RtnVal

    End Function

    ''' <summary>
    ''' Selects D08_SYUKKA rows with DENKU_CD 'B10' and HAIT_YMD in the period, for item classes at
    ''' or above genmHinSyuBnr.Rental, as DENPYO_TYPE Kasi rows with SYUKKA_SUR in KASI_SUR. GetData
    ''' calls it only in EigyoZaiko mode. Price and remark come from the linked D07_JYU_BD line;
    ''' customer and site names come from the customer master and the order header.
    ''' </summary>
    Function ReadUri_Syukka(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255


        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Kasi) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" 'B' AS DATA_TYPE,")
            SQL.AppendLine(" SYUKKA.SOUKO_CD, ")
            SQL.AppendLine(" SYUKKA.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            ' Both YMD and the period test use HAIT_YMD whatever Hiduke says; this reader has no
            ' DEN_YMD branch.
            SQL.AppendLine(" SYUKKA.HAIT_YMD AS YMD, ")
            SQL.AppendLine(" SYUKKA.JDATA_NO AS DATA_NO,")
            ' DATA_NO and DEN_NO carry the order's JDATA_NO and JYU_NO, JYU_NO is repeated in the
            ' JYU_NO column, and MEI_SEQ and LINE_NO are 0.
            SQL.AppendLine(" SYUKKA.JYU_NO AS DEN_NO,")
            SQL.AppendLine(" 0 AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" DN.DENKU_RM,")
            SQL.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")
            ' D06_JYU_HD is LEFT joined, so a shipment without an order header gets NULL here:
            ' under SQL Server's default settings, '+' with a NULL operand yields NULL.
            SQL.AppendLine(" (JH.GENBA_NM1 + JH.GENBA_NM2) AS SAKI_NM2,")
            SQL.AppendLine(" SYUKKA.KIKAKU AS KANRI_NO, ")
            SQL.AppendLine(" JB.TANKA AS TANKA,")
            SQL.AppendLine(" SYUKKA.SYUKKA_SUR AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" SYUKKA.HIN_SYU_CD AS HIN_SYU_CD,")
            SQL.AppendLine(" ISNULL(SYUKKA.START_YMD,'') AS START_YMD,")
            SQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,")
            SQL.AppendLine(" SYUKKA.JYU_NO AS JYU_NO, ")
            SQL.AppendLine(" JB.BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D08_SYUKKA AS SYUKKA ")

            ' INNER join limited to genmGyoSyuFl.NormalLine. A shipment whose order line is
            ' missing, or is of another line kind, is not returned.
            SQL.AppendLine("INNER JOIN D07_JYU_BD AS JB ON")
            SQL.AppendLine(" JB.JDATA_NO = SYUKKA.JDATA_NO AND JB.JMEI_SEQ = SYUKKA.JMEI_SEQ AND ")
            SQL.AppendLine(" JB.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.NormalLine) & " AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON")
            SQL.AppendLine(" JH.JDATA_NO = SYUKKA.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            SQL.AppendLine(" HN.HIN_CD = SYUKKA.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SQL.AppendLine(" TK.TOKSK_CD = SYUKKA.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            SQL.AppendLine(" SO.SOUKO_CD = SYUKKA.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            SQL.AppendLine(" DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = SYUKKA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS SB ON ")
            SQL.AppendLine(" SB.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND ")
            SQL.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' SB is LEFT joined, yet the HIN_SYU_BNR test in WHERE needs an M62_HIN_SYU row, so a
            ' shipment with no item-class row is dropped. ReadUri_Hanbai uses the opposite test, <
            ' Rental, so a class counted here is never counted there.
            SQL.AppendLine("WHERE")

            '2019/07/19 売上出荷は期待どおり出荷で出力されるだけなので、出荷日に直すべき
            SQL.AppendLine("SB.HIN_SYU_BNR >= " & CInt(FKDef.genmHinSyuBnr.Rental) & " AND")

            '売上出荷の場合はサ区分に関係なくすべてB10である
            SQL.AppendLine("SYUKKA.DENKU_CD = 'B10' AND")

            ' Together with the constant DENKU_CD 'B10' test, only that code is read. The
            ' C06_DENKU join still removes every row when 'B10' has ZAIK_FUGO 0 or no entry.
            SQL.AppendLine("SYUKKA.HAIT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "' AND")

            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" SYUKKA.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" SYUKKA.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" SYUKKA.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（売上出荷）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadUri_Syukka = RtnVal

    End Function

    ''' <summary>
    ''' Selects D12_URI_BD normal lines with their D11_URI_HD header, for item classes below
    ''' genmHinSyuBnr.Rental, as DENPYO_TYPE Uri rows with B.SUR in URI_SUR. GetData calls it in
    ''' both modes, right after ReadSir.
    ''' </summary>
    Function ReadUri_Hanbai(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255


        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Uri) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" '5' AS DATA_TYPE,")
            SQL.AppendLine(" B.SOUKO_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            '帳票区分において、発生期範囲を売上日付で指定か、納品/納車日で指定するかを選択可能である。
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                ' Same HAIT_YMD-or-DEN_YMD rule as ReadSir, read from the sales header.
                SQL.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")
            Else
                SQL.AppendLine(" H.DEN_YMD AS YMD, ")
            End If
            SQL.AppendLine(" H.DATA_NO,")
            SQL.AppendLine(" H.DEN_NO,")
            SQL.AppendLine(" B.MEI_SEQ,")
            SQL.AppendLine(" B.LINE_NO,")
            SQL.AppendLine(" DN.DENKU_RM,")
            SQL.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")
            ' Site names come from the sales header here, not from the order header as in
            ' ReadUri_Syukka.
            SQL.AppendLine(" (H.GENBA_NM1 + H.GENBA_NM2) AS SAKI_NM2,")
            SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
            SQL.AppendLine(" B.TANKA AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            ' Only this reader fills URI_SUR; every other reader writes 0 into it.
            SQL.AppendLine(" B.SUR AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,")
            ' START_YMD comes from the order header found through H.JDATA_NO; lines with no such
            ' header get ''.
            SQL.AppendLine(" ISNULL(JH.START_YMD,'') AS START_YMD,")
            SQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO, ")
            SQL.AppendLine(" B.BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D11_URI_HD AS H ")

            ' GYO_SYU_FL is tested in the join condition, so detail lines of any other kind never
            ' reach the output.
            SQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.NormalLine) & " AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("LEFT JOIN D06_JYU_HD AS JH ON JH.JDATA_NO = H.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.GYO_SYU_FL = " & CInt(FKDef.genmGyoSyuFl.NormalLine) & " AND JB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            SQL.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            SQL.AppendLine(" DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS SB ON ")
            SQL.AppendLine(" SB.HIN_SYU_CD = B.HIN_SYU_CD AND ")
            SQL.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE")
            ' The complement of the ReadUri_Syukka test. As there, an item class with no
            ' M62_HIN_SYU row fails it.
            SQL.AppendLine(" SB.HIN_SYU_BNR < " & CInt(FKDef.genmHinSyuBnr.Rental) & " AND ")

            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                SQL.AppendLine(" ((H.HAIT_YMD = '' AND  (H.DEN_YMD  BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "')) OR (H.HAIT_YMD <> '' AND (H.HAIT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "'))) AND ")
            Else
                SQL.AppendLine(" (H.DEN_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（売上販売）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadUri_Hanbai = RtnVal

    End Function


    ''' <summary>
    ''' Builds one or two SELECTs over D53_KENSYU_HD and D54_KENSYU_BD as DENPYO_TYPE Kensyu rows.
    ''' In EigyoZaiko mode an E11 part dated by HENK_YMD comes first and is joined to the E15 part
    ''' with UNION ALL. In the other mode only the E15 part, dated by KENSYU_YMD, is sent. Both
    ''' parts list the same 31 columns in the same order, which UNION ALL requires and which matches
    ''' the other readers.
    ''' </summary>
    Function ReadKensyu(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255


        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            ' SQL is still empty here, so in the other mode the query starts with the second
            ' SELECT.
            If m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then    '帳票区分=0（営業在庫）の場合　検収移動について
                SQL.AppendLine("SELECT")
                SQL.AppendLine(" " & CInt(denTypeNo.Kensyu) & " AS DENPYO_TYPE,")
                ' DATA_TYPE holds the code as text, 'E11' here and 'E15' in the second part, so
                ' rows from the two parts stay distinguishable after the union.
                SQL.AppendLine(" 'E11' AS DATA_TYPE,")
                SQL.AppendLine(" H.SOUKO_CD, ")
                SQL.AppendLine(" B.HIN_CD, ")
                '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
                SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
                ' The period test of this part also uses HENK_YMD. The two parts can therefore
                ' place one document in different periods.
                SQL.AppendLine(" H.HENK_YMD AS YMD, ")
                SQL.AppendLine(" H.KENSYU_DATA_NO AS DATA_NO,")
                SQL.AppendLine(" H.KENSYU_NO AS DEN_NO,")
                SQL.AppendLine(" B.KENSYU_MEI_SEQ AS MEI_SEQ,")
                SQL.AppendLine(" 0 AS LINE_NO,")
                SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM,")
                SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS SAKI_NM, ")
                SQL.AppendLine(" IsNull(GE.GENBA_RM, '') AS SAKI_NM2,")
                SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
                SQL.AppendLine(" 0 AS TANKA,")
                SQL.AppendLine(" 0 AS KASI_SUR,")
                SQL.AppendLine(" 0 AS URI_SUR,")
                ' B.SUR feeds three columns at once. Example: a line with SUR 4 gives KEN_SUR 4,
                ' KEN_SEB_SUR 4 and MISEIBI_SUR 4, with TANKA 0.
                SQL.AppendLine(" B.SUR AS KEN_SUR,")
                SQL.AppendLine(" 0 AS MESSON_SUR,")
                SQL.AppendLine(" B.SUR AS KEN_SEB_SUR,")
                SQL.AppendLine(" 0 AS SEB_SUR,")
                SQL.AppendLine(" 0 AS SIR_SUR,")
                SQL.AppendLine(" 0 AS NYU_SUR,")
                SQL.AppendLine(" 0 AS SYU_SUR,")
                SQL.AppendLine(" 0 AS ZAN_SUR,")
                SQL.AppendLine(" B.SUR AS MISEIBI_SUR,")
                SQL.AppendLine(" '' AS HIN_SYU_CD,")
                SQL.AppendLine(" '' AS START_YMD,")
                SQL.AppendLine(" '' AS HIN_SYU_RM,")
                SQL.AppendLine(" '' AS JYU_NO,")
                SQL.AppendLine(" B.BIKOU ")

                SQL.AppendLine("FROM ")
                SQL.AppendLine(" D53_KENSYU_HD AS H ")
                SQL.AppendLine(" INNER JOIN D54_KENSYU_BD AS B ON  B.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Sites are matched on both customer and site code; without a match SAKI_NM2
                ' becomes ''.
                SQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON  GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' The C06_DENKU join uses the constant code 'E11', not a column of the row. When
                ' that code is missing for the company or has ZAIK_FUGO 0, this part returns no
                ' rows at all.
                SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
                SQL.AppendLine(" DN.DENKU_CD = 'E11' AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")


                '2019/07/16，移動は検収(E11)と検収引取(E13)を相殺して求める。
                SQL.AppendLine("WHERE")
                ' Lines with SUR 0 would add 0 to all three quantity columns, so they are left
                ' out.
                SQL.AppendLine(" NOT(B.SUR = 0) AND ")
                '  対象年月は発生日ではなく返却日であることに注意
                SQL.AppendLine(" (H.HENK_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
                ' Tests the header warehouse, which is the column returned as SOUKO_CD.
                If m_Joken.SoukoCd <> "" Then
                    SQL.AppendLine(" H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
                End If
                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                If m_Joken.HinKbn1 <> "" Then
                    SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
                End If
                If m_Joken.HinKbn2 <> "" Then
                    SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
                End If
                If m_Joken.HinKbn3 <> "" Then
                    SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
                End If
                If m_Joken.HinKbn4 <> "" Then
                    SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
                End If
                If m_Joken.HinKbn5 <> "" Then
                    SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
                End If
                If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                    SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
                End If

                If m_Joken.SoukoKbn_Jisya = False OrElse
                   m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                   m_Joken.SoukoKbn_Azuke = False OrElse
                   m_Joken.SoukoKbn_Azukari = False Then

                    Dim SoukoSb As New StringBuilder

                    SoukoSb.Length = 0

                    If m_Joken.SoukoKbn_Jisya = True Then
                        SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                    End If
                    If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                    End If
                    If m_Joken.SoukoKbn_Azuke = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                    End If
                    If m_Joken.SoukoKbn_Azukari = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                    End If

                    If SoukoSb.Length <> 0 Then
                        SQL.Append("(" & SoukoSb.ToString & ") AND")
                    End If

                End If

                ' Closes the first part's WHERE. UNION ALL removes no duplicates, so every
                ' qualifying line of either part is returned.
                SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine("UNION ALL ")
            End If

            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Kensyu) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" 'E15' AS DATA_TYPE,")
            SQL.AppendLine(" H.SOUKO_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            ' The E15 part is always dated by KENSYU_YMD, whatever Hiduke says.
            SQL.AppendLine(" H.KENSYU_YMD AS YMD, ")
            SQL.AppendLine(" H.KENSYU_DATA_NO AS DATA_NO,")
            SQL.AppendLine(" H.KENSYU_NO AS DEN_NO,")
            SQL.AppendLine(" B.KENSYU_MEI_SEQ AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM,")
            SQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS SAKI_NM, ")
            SQL.AppendLine(" IsNull(GE.GENBA_RM, '') AS SAKI_NM2,")
            SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
            SQL.AppendLine(" 0 AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            ' MESSON_SUR is MESSON_SUR plus ZENSON_SUR, while KEN_SEB_SUR and MISEIBI_SUR are
            ' minus the sum of all three counts. Example: MESSON 1, ZENSON 2 and SEIBI_SUMI 3 give
            ' MESSON_SUR 3, KEN_SEB_SUR -6 and MISEIBI_SUR -6.
            SQL.AppendLine(" (B.MESSON_SUR + B.ZENSON_SUR) AS MESSON_SUR,")
            SQL.AppendLine(" (B.MESSON_SUR + B.ZENSON_SUR + B.SEIBI_SUMI_SUR) * -1 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" (B.MESSON_SUR + B.ZENSON_SUR + B.SEIBI_SUMI_SUR) * -1 AS MISEIBI_SUR,")
            SQL.AppendLine(" '' AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" '' AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO,")  '2017/02/07追加
            SQL.AppendLine(" B.BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D53_KENSYU_HD AS H ")
            SQL.AppendLine(" INNER JOIN D54_KENSYU_BD AS B ON  B.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON  GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
            ' As in the first part, a missing 'E15' entry in C06_DENKU, or one with ZAIK_FUGO 0,
            ' empties this part.
            SQL.AppendLine(" DN.DENKU_CD = 'E15' AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            '2019/07/16，未整備と検収済未整備と整備完了の発生期はすべて検収発生日とする
            SQL.AppendLine("WHERE")
            ' A line is dropped only when all three counts are 0, the one case in which every
            ' quantity column of this part would be 0.
            SQL.AppendLine(" NOT(B.MESSON_SUR = 0 AND B.ZENSON_SUR = 0 AND B.SEIBI_SUMI_SUR = 0) AND ")
            ' Keeps headers with an empty KENSYU_YMD out even when KikanFr is '', where BETWEEN
            ' alone would let them through.
            SQL.AppendLine(" H.KENSYU_YMD <> '' AND ")
            SQL.AppendLine(" (H.KENSYU_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If

            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Both parts go out in a single call, so if the combined SQL fails, rows of neither
            ' part are loaded.
            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（検収）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadKensyu = RtnVal

    End Function

    ''' <summary>
    ''' Reads one side of a ledger inspection move from R31_SOUKO_HIN as DENPYO_TYPE KensyuChobo
    ''' rows. PO_InOut 1 takes rows with DENKU_CD 'E12' and puts R31.SUR in NYU_SUR. Any other value
    ''' takes 'E13' rows and puts R31.SUR in SYU_SUR. The partner row with the opposite code and the
    ''' same DATA_NO and MEI_SEQ supplies the other warehouse's name for SAKI_NM.
    ''' </summary>
    Function ReadKensyu_Cyobo(ByRef PO_ErrMsg As String, ByVal PO_InOut As Integer) As Integer   '帳票区分が帳簿である場合
        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255


        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.KensyuChobo) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" 'E12' AS DATA_TYPE,")
            SQL.AppendLine(" R31.SOUKO_CD, ")
            SQL.AppendLine(" R31.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            ' INOUT_YMD dates both the output and the period test, whatever Hiduke says.
            SQL.AppendLine(" R31.INOUT_YMD AS YMD, ")
            SQL.AppendLine(" R31.DATA_NO AS DATA_NO,")
            ' H is LEFT joined on DATA_NO alone, so DEN_NO is NULL for a ledger row without a
            ' D53_KENSYU_HD header.
            SQL.AppendLine(" H.KENSYU_NO AS DEN_NO,")
            SQL.AppendLine(" R31.MEI_SEQ AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM,")
            '2014/11/27
            If PO_InOut = 1 Then
                ' The text names the partner row's warehouse. If no partner row or warehouse
                ' master matches, SOUKO_RM is NULL, and '+' makes the whole SAKI_NM NULL under SQL
                ' Server's default settings.
                SQL.AppendLine(" '検収引取で入庫(' + SO_2.SOUKO_RM + 'から移動)' AS SAKI_NM, ") '2014/11/27
            Else
                SQL.AppendLine(" '検収引取で出庫(' + SO_2.SOUKO_RM + 'へ移動)' AS SAKI_NM, ") '2014/11/27
            End If
            SQL.AppendLine(" '' AS SAKI_NM2,")
            SQL.AppendLine(" R31.KANRI_NO AS KANRI_NO, ")
            SQL.AppendLine(" 0 AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            '2014/11/27
            If PO_InOut = 1 Then
                ' The WHERE clause admits only the matching code on each path. Every returned row
                ' therefore carries R31.SUR in one quantity column and 0 in the other.
                SQL.AppendLine(" (CASE WHEN R31.DENKU_CD = 'E12' THEN R31.SUR ELSE 0 END) AS NYU_SUR,")
                SQL.AppendLine(" 0 AS SYU_SUR,")
            Else
                SQL.AppendLine(" 0 AS NYU_SUR,")
                SQL.AppendLine(" (CASE WHEN R31.DENKU_CD = 'E13' THEN R31.SUR ELSE 0 END) AS SYU_SUR,")
            End If

            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" '' AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" '' AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO,")
            SQL.AppendLine(" '' AS BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" R31_SOUKO_HIN AS R31 ")
            SQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS B ON  B.KENSYU_DATA_NO = R31.DATA_NO AND B.KENSYU_MEI_SEQ = R31.MEI_SEQ AND R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS H ON  H.KENSYU_DATA_NO = R31.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            '2014/11/27
            If PO_InOut = 1 Then
                ' A LEFT join, so a ledger row without a partner is still returned. If several
                ' partner rows share DATA_NO and MEI_SEQ, the ledger row is returned once per
                ' partner.
                SQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31_2 ON ")
                SQL.AppendLine("  R31_2.DATA_NO = R31.DATA_NO AND ")
                SQL.AppendLine("  R31_2.MEI_SEQ = R31.MEI_SEQ AND ")
                SQL.AppendLine("  R31_2.DENKU_CD ='E13' AND ")
                SQL.AppendLine("  R31_2.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_2 ON  SO_2.SOUKO_CD = R31_2.SOUKO_CD AND SO_2.KAISYA_CD = '" & gstrKaiCd & "' ")
            Else
                SQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31_2 ON ")
                SQL.AppendLine("  R31_2.DATA_NO = R31.DATA_NO AND ")
                SQL.AppendLine("  R31_2.MEI_SEQ = R31.MEI_SEQ AND ")
                SQL.AppendLine("  R31_2.DENKU_CD ='E12' AND ")
                SQL.AppendLine("  R31_2.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_2 ON  SO_2.SOUKO_CD = R31_2.SOUKO_CD AND SO_2.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If
            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = R31.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = R31.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' INNER join on the row's own DENKU_CD: 'E12' or 'E13' must be listed in C06_DENKU
            ' with a nonzero ZAIK_FUGO for any row to appear.
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = R31.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" (R31.INOUT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            If PO_InOut = 1 Then
                ' This test, not the CASE columns, decides which ledger rows are read.
                SQL.AppendLine(" (R31.DENKU_CD = 'E12') AND")
            Else
                SQL.AppendLine(" (R31.DENKU_CD = 'E13') AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                ' R31.SOUKO_CD is the warehouse of the row itself; the partner's warehouse appears
                ' only in the text.
                SQL.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If

            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（検収帳簿）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadKensyu_Cyobo = RtnVal

    End Function

    ''' <summary>
    ''' Selects D56_SEIBI_BD lines with their D55_SEIBI_HD header whose SEIBI_YMD lies in the
    ''' period, as DENPYO_TYPE SeibiEnd rows with B.SUR in SEB_SUR and its negative in MISEIBI_SUR.
    ''' GetData calls it only in EigyoZaiko mode. The warehouse shown comes from the linked
    ''' inspection header, while the warehouse-kind test reads the maintenance header's own
    ''' SOUKO_CD.
    ''' </summary>
    Function ReadSeibi(ByRef PO_ErrMsg As String) As Integer   '帳票区分が"0"の場合の整備完了データ

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255


        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.SeibiEnd) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" 'F10' AS DATA_TYPE,")
            ' Empty when the maintenance header has no linked D53_KENSYU_HD row.
            SQL.AppendLine(" ISNULL(KH.SOUKO_CD, '') AS SOUKO_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            '商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            SQL.AppendLine(" H.SEIBI_YMD AS YMD, ")
            SQL.AppendLine(" H.SEIBI_DATA_NO AS DATA_NO,")
            SQL.AppendLine(" H.SEIBI_NO AS DEN_NO,")
            ' MEI_SEQ and LINE_NO are 0, so rows from several lines of one document differ only in
            ' item, KANRI_NO and quantity.
            SQL.AppendLine(" 0 AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" DN.DENKU_RM,")
            SQL.AppendLine(" '整備完了' AS SAKI_NM, ")
            SQL.AppendLine(" '' AS SAKI_NM2,")
            SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
            '2014/12/10
            SQL.AppendLine(" 0 AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            ' Example: a line with SUR 3 gives SEB_SUR 3 and MISEIBI_SUR -3, with TANKA 0.
            SQL.AppendLine(" B.SUR AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" -(B.SUR) AS MISEIBI_SUR,")
            SQL.AppendLine(" '' AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" '' AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO,")
            SQL.AppendLine(" B.BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D55_SEIBI_HD AS H ")
            SQL.AppendLine(" INNER JOIN D56_SEIBI_BD AS B ON  B.SEIBI_DATA_NO = H.SEIBI_DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS KH ON  KH.KENSYU_DATA_NO = H.KENSYU_DATA_NO AND KH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Item and warehouse masters are INNER joined here, unlike the LEFT joins in ReadSir,
            ' so lines missing either master row are dropped even with no filters set.
            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
            ' Constant code 'F10', as in ReadKensyu: without a C06_DENKU entry with a nonzero
            ' ZAIK_FUGO, no rows come back.
            SQL.AppendLine(" DN.DENKU_CD = 'F10' AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" (H.SEIBI_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            '2014/11/27
            If m_Joken.SoukoCd <> "" Then
                ' Tests the linked inspection header's warehouse, the column returned as SOUKO_CD.
                ' Whenever SoukoCd is set, lines with no linked header fail this test.
                SQL.AppendLine(" KH.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If

            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（整備完了）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadSeibi = RtnVal

    End Function

    '整備完了のうち帳簿入出庫（整備完了の入出庫）
    Function ReadSeibi_Cyobo(ByRef PO_ErrMsg As String, ByVal PO_InOut As Integer) As Integer

        ' Works like ReadKensyu_Cyobo, but on ledger codes 'F12' and 'F13'. PO_InOut 1 reads 'F12'
        ' rows into NYU_SUR, and any other value reads 'F13' rows into SYU_SUR. D55_SEIBI_HD
        ' supplies DEN_NO, and the partner row of the opposite code names the other warehouse.
        ' GetData calls it in both modes, first with 2 and then with 1.
        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.SeibiEndChobo) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" 'F12' AS DATA_TYPE,")
            SQL.AppendLine(" R31.SOUKO_CD, ")
            SQL.AppendLine(" R31.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            ' INOUT_YMD again, independent of Hiduke.
            SQL.AppendLine(" R31.INOUT_YMD AS YMD, ")
            SQL.AppendLine(" R31.DATA_NO AS DATA_NO,")
            SQL.AppendLine(" H.SEIBI_NO AS DEN_NO,")
            SQL.AppendLine(" R31.MEI_SEQ AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM,")
            '2014/11/27
            If PO_InOut = 1 Then
                ' Same NULL rule as ReadKensyu_Cyobo: with no partner warehouse name, SAKI_NM
                ' becomes NULL.
                SQL.AppendLine(" '整備完了で入庫(' + SO_2.SOUKO_RM + 'から移動)' AS SAKI_NM, ") '2014/11/27
            Else
                SQL.AppendLine(" '整備完了で出庫(' + SO_2.SOUKO_RM + 'へ移動)' AS SAKI_NM, ") '2014/11/27
            End If
            SQL.AppendLine(" '' AS SAKI_NM2,")
            SQL.AppendLine(" R31.KANRI_NO AS KANRI_NO, ")
            SQL.AppendLine(" 0 AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            '2014/11/27 
            If PO_InOut = 1 Then
                ' Only 'F12' rows reach this path, so NYU_SUR equals R31.SUR and SYU_SUR is 0.
                SQL.AppendLine(" (CASE WHEN R31.DENKU_CD = 'F12' THEN R31.SUR ELSE 0 END) AS NYU_SUR,")
                SQL.AppendLine(" 0 AS SYU_SUR,")
            Else
                SQL.AppendLine(" 0 AS NYU_SUR,")
                SQL.AppendLine(" (CASE WHEN R31.DENKU_CD = 'F13' THEN R31.SUR ELSE 0 END) AS SYU_SUR,")
            End If
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" '' AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" '' AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO,") '2017/08/04追加（整備完了伝票では冗長だが表示が壊れないように合わせる)
            SQL.AppendLine(" '' AS BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" R31_SOUKO_HIN AS R31 ")
            SQL.AppendLine(" LEFT JOIN D56_SEIBI_BD AS B ON  B.SEIBI_DATA_NO = R31.DATA_NO AND B.SEIBI_MEI_SEQ = R31.MEI_SEQ AND R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN D55_SEIBI_HD AS H ON  H.SEIBI_DATA_NO = R31.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            '2014/11/27
            If PO_InOut = 1 Then
                ' Partner lookup on the same DATA_NO and MEI_SEQ with the opposite code. As in the
                ' inspection version, several partners multiply the ledger row.
                SQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31_2 ON ")
                SQL.AppendLine("  R31_2.DATA_NO = R31.DATA_NO AND ")
                SQL.AppendLine("  R31_2.MEI_SEQ = R31.MEI_SEQ AND ")
                SQL.AppendLine("  R31_2.DENKU_CD ='F13' AND ")
                SQL.AppendLine("  R31_2.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_2 ON  SO_2.SOUKO_CD = R31_2.SOUKO_CD AND SO_2.KAISYA_CD = '" & gstrKaiCd & "' ")
            Else
                SQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31_2 ON ")
                SQL.AppendLine("  R31_2.DATA_NO = R31.DATA_NO AND ")
                SQL.AppendLine("  R31_2.MEI_SEQ = R31.MEI_SEQ AND ")
                SQL.AppendLine("  R31_2.DENKU_CD ='F12' AND ")
                SQL.AppendLine("  R31_2.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_2 ON  SO_2.SOUKO_CD = R31_2.SOUKO_CD AND SO_2.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If
            SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = R31.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = R31.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = R31.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" (R31.INOUT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            '2014/11/25
            If PO_InOut = 1 Then
                SQL.AppendLine(" (R31.DENKU_CD = 'F12') AND")
            Else
                SQL.AppendLine(" (R31.DENKU_CD = 'F13') AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If

            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（整備完了_帳簿移動）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
            fram.GetMethod.ReflectedType.ToString() & vbNewLine &
            fram.GetMethod.Name

        End Try

        ReadSeibi_Cyobo = RtnVal

    End Function

    ''' <summary>
    ''' Selects D42_NYUSYU_BD lines with DENKU_CD '710' or '711', with their D41_NYUSYU_HD header
    ''' dated in the period by DEN_YMD, as DENPYO_TYPE Nyuko rows with B.SUR in NYU_SUR. GetData
    ''' calls it only when NskData is True, just before ReadNsk_Syukko, which reads the same tables
    ''' for the outbound side.
    ''' </summary>
    Function ReadNsk_Nyuko(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Nyuko) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" '711' AS DATA_TYPE,")
            ' A header with DENKU_CD '714' uses the line's own SOUKO_CD; any other header uses its
            ' NYUSOUKO_CD. The SoukoCd filter repeats the CASE, so it tests the warehouse that is
            ' shown.
            SQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END AS SOUKO_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            SQL.AppendLine(" H.DEN_YMD AS YMD, ")
            SQL.AppendLine(" H.DATA_NO,")
            SQL.AppendLine(" H.DEN_NO,")
            SQL.AppendLine(" B.MEI_SEQ,")
            SQL.AppendLine(" B.LINE_NO,")
            SQL.AppendLine(" DN.DENKU_RM,")
            ' A '714' header gets the constant transfer text. Otherwise a '710' line names the
            ' header's SYUSOUKO_CD warehouse through SO_SYU ('' when that warehouse has no master
            ' row), and any other line gets the plain inbound text.
            SQL.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
            SQL.AppendLine(" (CASE B.DENKU_CD  WHEN '710' THEN '（' + IsNull(SO_SYU.SOUKO_RM, '') +'から入庫）'  ELSE '（入庫）' END) END AS SAKI_NM, ")
            SQL.AppendLine(" '' AS SAKI_NM2,")  '2018/05/29追加
            SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
            SQL.AppendLine(" 0 AS TANKA,")
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            ' The inbound quantity is kept as stored, whereas ReadNsk_Syukko negates its quantity.
            SQL.AppendLine(" B.SUR AS NYU_SUR,")
            SQL.AppendLine(" 0 AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO,")  '2017/02/07追加
            SQL.AppendLine(" B.BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D41_NYUSYU_HD AS H ")
            SQL.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' INNER join to the item master drops lines whose HIN_CD has no M52_HIN row.
            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' SO follows NYUSOUKO_CD even for '714' headers. The warehouse-kind test therefore
            ' checks the header's inbound warehouse, while SOUKO_CD may show the line's warehouse.
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = H.NYUSOUKO_CD AND SO.KAISYA_CD = H.KAISYA_CD ")
            ' SO_SYU feeds only the label and is limited to gstrKaiCd, whereas SO matches the
            ' company through the header's own KAISYA_CD.
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON  SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS SB ON")
            SQL.AppendLine(" SB.HIN_SYU_CD = B.HIN_SYU_CD AND ")
            SQL.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE")
            SQL.AppendLine(" (B.DENKU_CD= '710' OR ")
            SQL.AppendLine("  B.DENKU_CD= '711') AND ")
            SQL.AppendLine(" (H.DEN_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")

            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END ='" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If

            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（入庫）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadNsk_Nyuko = RtnVal

    End Function

    ''' <summary>
    ''' Counterpart of ReadNsk_Nyuko for lines with DENKU_CD '710', '712' or '713', as DENPYO_TYPE
    ''' Syukko rows with the negated B.SUR in SYU_SUR. Because '710' is read by both functions, one
    ''' such line can give two rows. Example: a '710' line of 5 from warehouse A to warehouse B
    ''' gives a Nyuko row for B with NYU_SUR 5 and a Syukko row for A with SYU_SUR -5.
    ''' </summary>
    Function ReadNsk_Syukko(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Syukko) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" '712' AS DATA_TYPE,")
            ' Same '714' rule as the inbound side, but the fallback is the header's SYUSOUKO_CD.
            SQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END AS SOUKO_CD, ")
            SQL.AppendLine(" B.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            SQL.AppendLine(" H.DEN_YMD AS YMD, ")
            SQL.AppendLine(" H.DATA_NO,")
            SQL.AppendLine(" H.DEN_NO,")
            SQL.AppendLine(" B.MEI_SEQ,")
            SQL.AppendLine(" B.LINE_NO,")
            SQL.AppendLine(" DN.DENKU_RM,")
            SQL.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
            ' A '710' line names the inbound warehouse through SO_NYU, and '712' gets the plain
            ' outbound text. Any other code that passes the WHERE clause can only be '713', which
            ' gets the stock-count-difference text. A '714' header overrides all three.
            SQL.AppendLine(" (CASE B.DENKU_CD  WHEN '710' THEN '（' + IsNull(SO_NYU.SOUKO_RM,'') +'へ出庫）'  WHEN '712' THEN '（出庫）'  ELSE '（棚卸差異）' END) END AS SAKI_NM, ")
            SQL.AppendLine(" '' AS SAKI_NM2,")      '2015/02/19追加
            SQL.AppendLine(" B.KIKAKU AS KANRI_NO, ")
            SQL.AppendLine(" 0 AS TANKA,") '2015/04/04
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            ' Negated here. The outbound columns written by ReadKensyu_Cyobo, ReadSeibi_Cyobo and
            ' ReadJokyaku keep R31.SUR as stored. Example: B.SUR 5 gives SYU_SUR -5.
            SQL.AppendLine(" -(B.SUR) AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" B.HIN_SYU_CD AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" ISNULL(SB.HIN_SYU_RM,' ') AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO, ")  '2017/02/07
            SQL.AppendLine(" B.BIKOU ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D41_NYUSYU_HD AS H ")
            SQL.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' SO follows SYUSOUKO_CD and matches the company through B.KAISYA_CD. As in
            ' ReadNsk_Nyuko, the warehouse-kind test ignores the '714' CASE.
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = H.SYUSOUKO_CD AND SO.KAISYA_CD = B.KAISYA_CD ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON  SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON  DN.ZAIK_FUGO <> 0 AND ")
            SQL.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS SB ON")
            SQL.AppendLine(" SB.HIN_SYU_CD = B.HIN_SYU_CD AND ")
            SQL.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE")
            SQL.AppendLine(" (B.DENKU_CD= '710' OR ")
            SQL.AppendLine("  B.DENKU_CD= '712' OR ")
            SQL.AppendLine("  B.DENKU_CD= '713') AND ")
            SQL.AppendLine(" (H.DEN_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")

            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END ='" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" B.KIKAKU = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If
            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（出庫）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadNsk_Syukko = RtnVal

    End Function

    ''' <summary>
    ''' Selects R31_SOUKO_HIN rows whose HIN_SYU_BNR equals genmHinSyuBnr.SystemUse_Jokyaku and
    ''' whose date lies in the period, as DENPYO_TYPE Jokyaku rows with R31.SUR in SYU_SUR. It
    ''' follows ReadKaisi's layout: constant labels, zero document numbers, ZEIOFF as TANKA and
    ''' INNER joins to both masters. GetData calls it last, in every mode.
    ''' </summary>
    Function ReadJokyaku(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""
            SQL.Length = 0

            SQL.AppendLine("SELECT")
            SQL.AppendLine(" " & CInt(denTypeNo.Jokyaku) & " AS DENPYO_TYPE,")
            SQL.AppendLine(" '' AS DATA_TYPE,")
            SQL.AppendLine(" R31.SOUKO_CD, ")
            SQL.AppendLine(" R31.HIN_CD, ")
            '　商品を名称表示か器種表示かを判別：器種の場合、空欄にしておく→後段で器種が存在する場合はオーバーライドする。
            SQL.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            ' INOUT_YMD when Hiduke is HaitYmd, DEN_YMD otherwise; the WHERE clause tests the same
            ' column.
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                SQL.AppendLine(" R31.INOUT_YMD AS YMD, ")
            Else
                SQL.AppendLine(" R31.DEN_YMD AS YMD, ")
            End If
            SQL.AppendLine(" 0 AS DATA_NO,")
            SQL.AppendLine(" 0 AS DEN_NO,")
            SQL.AppendLine(" 0 AS MEI_SEQ,")
            SQL.AppendLine(" 0 AS LINE_NO,")
            SQL.AppendLine(" '除却' AS DENKU_RM,")
            SQL.AppendLine(" '除却'AS SAKI_NM,")
            SQL.AppendLine(" '' AS SAKI_NM2,")
            SQL.AppendLine(" R31.KANRI_NO AS KANRI_NO, ")
            SQL.AppendLine(" R31.ZEIOFF AS TANKA,") '2015/03/19
            SQL.AppendLine(" 0 AS KASI_SUR,")
            SQL.AppendLine(" 0 AS URI_SUR,")
            SQL.AppendLine(" 0 AS KEN_SUR,")
            SQL.AppendLine(" 0 AS MESSON_SUR,")
            SQL.AppendLine(" 0 AS KEN_SEB_SUR,")
            SQL.AppendLine(" 0 AS SEB_SUR,")
            SQL.AppendLine(" 0 AS SIR_SUR,")
            SQL.AppendLine(" 0 AS NYU_SUR,")
            ' R31.SUR is passed through without a sign change, so SYU_SUR keeps the sign stored on
            ' the ledger row.
            SQL.AppendLine(" R31.SUR AS SYU_SUR,")
            SQL.AppendLine(" 0 AS ZAN_SUR,")
            SQL.AppendLine(" 0 AS MISEIBI_SUR,")
            SQL.AppendLine(" '' AS HIN_SYU_CD,")
            SQL.AppendLine(" '' AS START_YMD,")
            SQL.AppendLine(" '' AS HIN_SYU_RM,")
            SQL.AppendLine(" '' AS JYU_NO, ")  '2017/02/07
            SQL.AppendLine(" '' AS BIKOU ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" R31_SOUKO_HIN AS R31 ")

            SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  HN.HIN_CD = R31.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
            SQL.AppendLine(" SO.SOUKO_CD = R31.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine("WHERE")
            SQL.AppendLine(" R31.HIN_SYU_BNR  = " & CInt(FKDef.genmHinSyuBnr.SystemUse_Jokyaku) & " AND")
            If m_Joken.Hiduke = FKDef.genmZaikoKjn.HaitYmd Then
                SQL.AppendLine(" (R31.INOUT_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            Else
                SQL.AppendLine(" (R31.DEN_YMD BETWEEN '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanTo) & "') AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" HN.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" HN.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" SO.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), m_ds, "Hassei") < 0 Then
                PO_ErrMsg = "商品台帳データの読み込みに失敗しました（単品除却）"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        ReadJokyaku = RtnVal

    End Function


    ''' <summary>
    ''' Fills PO_ds with one opening-balance row per warehouse and item; START_ZAN_SUR and
    ''' START_MI_SEIBI_SUR add up ledger quantities dated before KikanFr. Only pairs with at least
    ''' one R31_SOUKO_HIN row dated up to KikanTo appear, and only items whose ZAIKO_YOUHI equals
    ''' genmZaikoYouhi.Need. CyoboZaiko mode sums ledger rows directly; otherwise three grouped
    ''' subqueries are added together. KANRI_NO is always ''.
    ''' </summary>
    Function GetZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""
            SQL.Length = 0

            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" M50.SOUKO_CD, ")
            SQL.AppendLine(" M50.SOUKO_RM, ")
            SQL.AppendLine(" M52.HIN_CD, ")
            SQL.AppendLine(" M52.HIN_NM, ")
            ' Cd returns an empty HIN_KM. Other report kinds return the master value, which Km
            ' also uses for ordering.
            If m_Joken.Tyohyo = TyohyoSyu.Cd Then
                SQL.AppendLine(" '' AS HIN_KM, ")
            Else
                SQL.AppendLine(" IsNull(M52.HIN_KM, '') AS HIN_KM, ")
            End If
            SQL.AppendLine(" M52.HIN_RM, ")
            '2017.07 REQ-359
            SQL.AppendLine(" '' AS KANRI_NO, ")
            ' CyoboZaiko formula, summed over the directly joined ledger rows. Example: rows with
            ' SUR 5, -2 and 0 and MI_SEIBI_SUR 0, 0 and 1 give START_ZAN_SUR 4 and
            ' START_MI_SEIBI_SUR 1. A pair with no ledger rows gets 0 through IsNull.
            If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then
                SQL.AppendLine(" IsNull(SUM(R31.SUR), 0) + IsNull(SUM(R31.MI_SEIBI_SUR), 0) AS START_ZAN_SUR,  ")
                SQL.AppendLine(" IsNull(SUM(R31.MI_SEIBI_SUR), 0) AS START_MI_SEIBI_SUR  ")
            Else
                '2014/12/10
                '開始在庫数量及び開始済未整備
                SQL.AppendLine(" IsNull(SUM(R31.SUR), 0) + IsNull(SUM(R31_2.SUR), 0) + IsNull(SUM(R31_3.SUR), 0) + ")
                ' Each subquery already holds one summed row per pair, and IsNull turns a missing
                ' one into 0. Example: R31 with SUR 10 and MI_SEIBI_SUR 2, R31_2 with -3 and 0,
                ' and R31_3 with 1 and 1 give START_ZAN_SUR 10 - 3 + 1 + 2 + 0 + 1 = 11 and
                ' START_MI_SEIBI_SUR 3.
                SQL.AppendLine(" IsNull(SUM(R31.MI_SEIBI_SUR), 0)  + IsNull(SUM(R31_2.MI_SEIBI_SUR), 0)  + IsNull(SUM(R31_3.MI_SEIBI_SUR), 0)  AS START_ZAN_SUR,  ")
                SQL.AppendLine(" IsNull(SUM(R31.MI_SEIBI_SUR), 0) + IsNull(SUM(R31_2.MI_SEIBI_SUR), 0)  + IsNull(SUM(R31_3.MI_SEIBI_SUR), 0) AS START_MI_SEIBI_SUR  ")
            End If

            SQL.AppendLine("FROM")
            ' M50 is joined on the company code alone, so every item is first paired with every
            ' warehouse of the company. The INNER join to R31_All then cuts this down to pairs
            ' that occur in the ledger.
            SQL.AppendLine(" M52_HIN AS M52 ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            SQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("")
            SQL.AppendLine("  /* 期間Toまでに一度でも発生があるものを取得 取得レコード数が商品数×倉庫数にならないように　*/ ")
            SQL.AppendLine(" INNER JOIN (")
            ' DISTINCT keeps one row per pair, so this join adds no duplicates to the sums. The
            ' HinCd and KanriNo filters apply here too, and the date test stops at KikanTo, so
            ' pairs whose only rows fall in the period still appear.
            SQL.AppendLine("  SELECT DISTINCT HIN_CD, SOUKO_CD FROM R31_SOUKO_HIN ")
            SQL.AppendLine("  WHERE")
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine("  HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.KanriNo <> "" Then
                SQL.AppendLine("  KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
            End If
            ' Hiduke is compared with 0 here: 0 tests DEN_YMD and any other value INOUT_YMD, the
            ' same rule every subquery below follows.
            If m_Joken.Hiduke = 0 Then
                SQL.AppendLine("  DEN_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
            Else
                SQL.AppendLine("  INOUT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
            End If
            ' Limits the pair list to the company; the outer WHERE then applies the master
            ' filters.
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(") AS R31_All ON ")
            SQL.AppendLine(" R31_All.HIN_CD = M52.HIN_CD AND ")
            SQL.AppendLine(" R31_All.SOUKO_CD = M50.SOUKO_CD ")
            '2014/12/10
            If m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then
                SQL.AppendLine("")
                SQL.AppendLine("  /* 倉庫商品累計　残高取得用　*/ ")
                ' Raw ledger rows are joined, giving one row per ledger row before GROUP BY, and
                ' the outer GROUP BY sums them per pair.
                SQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31 ON ")
                If m_Joken.Hiduke = 0 Then
                    ' The window runs from gunyZAIKO_KAISI_YMD (inclusive) to KikanFr (exclusive).
                    ' If KikanFr is not later than that start, the window is empty and both
                    ' balances are 0.
                    SQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                    SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                Else
                    SQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                    SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                End If
                SQL.AppendLine(" R31.HIN_CD = M52.HIN_CD AND ")
                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                ' In this mode only item classes below genmHinSyuBnr.Syukka are counted.
                SQL.AppendLine(" R31.HIN_SYU_BNR < " & CInt(FKDef.genmHinSyuBnr.Syukka) & " AND ")
                SQL.AppendLine(" R31.SOUKO_CD = M50.SOUKO_CD AND ")
                SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            Else
                SQL.AppendLine("")
                SQL.AppendLine("  /* 倉庫商品累計　残高取得用 開始在庫　*/ ")
                ' The R31 subquery takes rows of class SystemUse_KaisiZai dated before KikanFr,
                ' with no lower date bound, grouped per warehouse and item.
                SQL.AppendLine(" LEFT JOIN ( ")
                SQL.AppendLine("SELECT   ")
                SQL.AppendLine("R31.SOUKO_CD,R31.HIN_CD, ")
                SQL.AppendLine("SUM(R31.SUR) AS SUR,  ")
                SQL.AppendLine("SUM(R31.MI_SEIBI_SUR) AS MI_SEIBI_SUR  ")
                SQL.AppendLine("FROM R31_SOUKO_HIN AS R31  ")
                SQL.AppendLine("WHERE  ")
                If m_Joken.Hiduke = 0 Then
                    SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                Else
                    SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                End If
                SQL.AppendLine(" R31.HIN_SYU_BNR = " & CInt(FKDef.genmHinSyuBnr.SystemUse_KaisiZai) & " AND  ")
                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" GROUP BY R31.SOUKO_CD ,R31.HIN_CD ")
                SQL.AppendLine(" ) AS R31 ON ")
                SQL.AppendLine(" R31.HIN_CD = M52.HIN_CD AND ")
                SQL.AppendLine(" R31.SOUKO_CD = M50.SOUKO_CD ")
                SQL.AppendLine("")
                SQL.AppendLine("  /* 倉庫商品累計　残高取得用 販売系　*/ ")
                ' The R31_2 subquery takes rows from gunyZAIKO_KAISI_YMD up to KikanFr that are
                ' not of class SystemUse_KaisiZai, are below class Syukka, and have a nonempty
                ' DEN_BNR_CD and a nonzero DATA_NO.
                SQL.AppendLine(" LEFT JOIN ( ")
                SQL.AppendLine("SELECT   ")
                SQL.AppendLine("R31.SOUKO_CD,R31.HIN_CD, ")
                SQL.AppendLine("SUM(R31.SUR) AS SUR,  ")
                SQL.AppendLine("SUM(R31.MI_SEIBI_SUR) AS MI_SEIBI_SUR  ")
                SQL.AppendLine("FROM R31_SOUKO_HIN AS R31  ")
                SQL.AppendLine("WHERE  ")
                If m_Joken.Hiduke = 0 Then
                    SQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                    SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                Else
                    SQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                    SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                End If
                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                '販売系データ
                SQL.AppendLine(" R31.DENKU_CD <> 'E13' AND ")
                ' Rows coded 'E12' or 'E13' are left out of both R31_2 and R31_3.
                SQL.AppendLine(" R31.DENKU_CD <> 'E12' AND ")
                SQL.AppendLine(" R31.HIN_SYU_BNR <> " & CInt(FKDef.genmHinSyuBnr.SystemUse_KaisiZai) & " AND  ")
                SQL.AppendLine(" R31.HIN_SYU_BNR < '" & CInt(FKDef.genmHinSyuBnr.Syukka) & "' AND  ")
                SQL.AppendLine(" R31.DEN_BNR_CD <>'' AND R31.DATA_NO <> 0 AND  ")
                SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" GROUP BY R31.SOUKO_CD ,R31.HIN_CD ")
                SQL.AppendLine(" ) AS R31_2 ON ")
                SQL.AppendLine(" R31_2.HIN_CD = M52.HIN_CD AND ")
                SQL.AppendLine(" R31_2.SOUKO_CD = M50.SOUKO_CD ")

                SQL.AppendLine("")
                SQL.AppendLine("  /* 倉庫商品累計　残高取得用 レンタル系　*/ ")
                ' The R31_3 subquery takes rows dated before KikanFr, with no lower bound, of
                ' class Syukka or above, with a nonempty DEN_BNR_CD and a nonzero DATA_NO.
                SQL.AppendLine(" LEFT JOIN ( ")
                SQL.AppendLine("SELECT   ")
                SQL.AppendLine("R31.SOUKO_CD,R31.HIN_CD, ")
                SQL.AppendLine("SUM(R31.SUR) AS SUR,  ")
                SQL.AppendLine("SUM(R31.MI_SEIBI_SUR) AS MI_SEIBI_SUR  ")
                SQL.AppendLine("FROM R31_SOUKO_HIN AS R31  ")
                SQL.AppendLine("WHERE  ")
                If m_Joken.Hiduke = 0 Then
                    SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                Else
                    SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                End If
                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                'レンタル系データ
                SQL.AppendLine(" R31.DENKU_CD <> 'E13' AND ")
                SQL.AppendLine(" R31.DENKU_CD <> 'E12' AND ")
                SQL.AppendLine(" R31.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Syukka) & "' AND ")
                SQL.AppendLine(" R31.DEN_BNR_CD <>'' AND R31.DATA_NO <> 0 AND  ")
                SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
                SQL.AppendLine(" GROUP BY R31.SOUKO_CD ,R31.HIN_CD ")
                SQL.AppendLine(" ) AS R31_3 ON ")
                SQL.AppendLine(" R31_3.HIN_CD = M52.HIN_CD AND ")
                SQL.AppendLine(" R31_3.SOUKO_CD = M50.SOUKO_CD ")
            End If
            SQL.AppendLine("WHERE ")
            ' Written whatever ZaikoYou_All says, so GetZandaka always limits items to ZAIKO_YOUHI
            ' = Need. The conditional test below repeats it when ZaikoYou_All is False.
            SQL.AppendLine("M52.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            ' These filters act on the masters. KanriNo acts only inside the ledger subqueries,
            ' since the output carries no KANRI_NO of its own.
            If m_Joken.SoukoCd <> "" Then
                SQL.AppendLine(" M50.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinCd <> "" Then
                SQL.AppendLine(" M52.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                SQL.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SQL.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SQL.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SQL.AppendLine(" M52.HIN_KBN4= '" & SqlEsc(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SQL.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND")
            End If
            If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                SQL.AppendLine(" M52.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
            End If
            If m_Joken.SoukoKbn_Jisya = False OrElse
               m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
               m_Joken.SoukoKbn_Azuke = False OrElse
               m_Joken.SoukoKbn_Azukari = False Then

                Dim SoukoSb As New StringBuilder

                SoukoSb.Length = 0

                If m_Joken.SoukoKbn_Jisya = True Then
                    SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                End If
                If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                End If
                If m_Joken.SoukoKbn_Azuke = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                End If
                If m_Joken.SoukoKbn_Azukari = True Then
                    If SoukoSb.Length <> 0 Then
                        SoukoSb.Append(" OR ")
                    End If
                    SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                End If

                If SoukoSb.Length <> 0 Then
                    SQL.Append("(" & SoukoSb.ToString & ") AND")
                End If

            End If

            ' Closes the outer WHERE chain.
            SQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Both branches group by the same columns, so there is one row per warehouse and item;
            ' only the ORDER BY differs.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Km
                    SQL.AppendLine("GROUP BY M50.SOUKO_CD, M50.SOUKO_RM, M52.HIN_CD, M52.HIN_NM, M52.HIN_KM, M52.HIN_RM ")
                    SQL.AppendLine("ORDER BY M50.SOUKO_CD, M52.HIN_KM ")
                Case Else
                    SQL.AppendLine("GROUP BY M50.SOUKO_CD, M50.SOUKO_RM, M52.HIN_CD, M52.HIN_NM, M52.HIN_KM, M52.HIN_RM ")
                    SQL.AppendLine("ORDER BY M50.SOUKO_CD, M52.HIN_CD ")
            End Select

            ' The empty table name goes to ExecuteAdapter as given, whereas the two Tanpin
            ' functions name their table "Tanpin".
            If gcnnMain.ExecuteAdapter(SQL.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "残高の取得に失敗しました"
                Exit Try
            End If

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        GetZandaka = RtnVal

    End Function

    ''' <summary>
    ''' Fills the "Tanpin" table of PO_ds with one row per warehouse, item and KANRI_NO, by grouping
    ''' a UNION ALL of two SELECTs over R31_SOUKO_HIN. The first part lists every key with a ledger
    ''' row in the period, with zero quantities, so such keys appear even without an earlier
    ''' balance. The second part adds quantities from gunyZAIKO_KAISI_YMD up to KikanFr. The table
    ''' then gets a primary key on the three columns.
    ''' </summary>
    Function GetZandaka_Tanpin_Chobo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""
            SQL.Length = 0

            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" SOUKO_CD, ")
            SQL.AppendLine(" HIN_CD, ")
            SQL.AppendLine(" KANRI_NO, ")
            SQL.AppendLine(" IsNull(SUM(START_ZAN_SUR), 0) + IsNull(SUM(START_MI_SEIBI_SUR), 0) AS START_ZAN_SUR, ")
            SQL.AppendLine(" IsNull(SUM(START_MI_SEIBI_SUR), 0) AS START_MI_SEIBI_SUR  ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine("(")
            ' ii 0 writes the period part, and ii 1 writes the opening part preceded by UNION ALL.
            ' Both parts use the same column list and the same filters apart from the date test.
            For ii As Integer = 0 To 1
                If ii = 0 Then
                    SQL.AppendLine(" /* 期間内発生レコードがあれば取得。レコードだけがほしいので数量は取得しない*/")
                Else
                    SQL.AppendLine(" ")
                    SQL.AppendLine(" UNION ALL ")
                    SQL.AppendLine(" /* 開始残高数量を取得。*/")
                End If
                SQL.AppendLine("SELECT ")
                SQL.AppendLine(" R31.SOUKO_CD, ")
                SQL.AppendLine(" R31.HIN_CD, ")
                SQL.AppendLine(" R31.KANRI_NO, ")
                ' Zero quantities let this part add keys without changing any sum.
                If ii = 0 Then
                    '期間内発生レコード分。集計のためのデータであり、数量は不要
                    SQL.AppendLine(" 0 AS START_ZAN_SUR,  ")
                    SQL.AppendLine(" 0 AS START_MI_SEIBI_SUR  ")
                Else
                    SQL.AppendLine(" (R31.SUR + R31.MI_SEIBI_SUR) AS START_ZAN_SUR,  ")
                    SQL.AppendLine(" R31.MI_SEIBI_SUR AS START_MI_SEIBI_SUR  ")
                End If
                SQL.AppendLine("FROM ")
                SQL.AppendLine(" R31_SOUKO_HIN AS R31 ")
                ' The item master is joined only when the ZAIKO_YOUHI test below needs it, and the
                ' warehouse master only when the warehouse-kind test does. Each join and its test
                ' share one condition, so changing one without the other leaves the SQL naming an
                ' alias that is not there.
                If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                    SQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
                    SQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
                End If
                If m_Joken.SoukoKbn_Jisya = False OrElse
                   m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                   m_Joken.SoukoKbn_Azuke = False OrElse
                   m_Joken.SoukoKbn_Azukari = False Then
                    SQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
                    SQL.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
                End If

                SQL.AppendLine("WHERE ")

                ' Period part: KikanFr to KikanTo, both inclusive. Opening part:
                ' gunyZAIKO_KAISI_YMD inclusive to KikanFr exclusive. As in GetZandaka, Hiduke 0
                ' tests DEN_YMD and any other value INOUT_YMD.
                If ii = 0 Then
                    If m_Joken.Hiduke = 0 Then
                        SQL.AppendLine(" R31.DEN_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                        SQL.AppendLine(" R31.DEN_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
                    Else
                        SQL.AppendLine(" R31.INOUT_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                        SQL.AppendLine(" R31.INOUT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
                    End If
                Else
                    If m_Joken.Hiduke = 0 Then
                        SQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                        SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                    Else
                        SQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                        SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                    End If
                End If
                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                ' Applied to both parts in every mode, unlike GetZandaka_Tanpin_Eigyo, where it
                ' depends on ZaikoHyoji.
                SQL.AppendLine(" R31.DEN_BNR_CD IN ('', '1','5','7') AND ")
                If m_Joken.SoukoCd <> "" Then
                    SQL.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
                End If
                If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                    SQL.AppendLine(" M52.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
                End If
                If m_Joken.SoukoKbn_Jisya = False OrElse
                   m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                   m_Joken.SoukoKbn_Azuke = False OrElse
                   m_Joken.SoukoKbn_Azukari = False Then

                    Dim SoukoSb As New StringBuilder

                    SoukoSb.Length = 0

                    If m_Joken.SoukoKbn_Jisya = True Then
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                    End If
                    If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                    End If
                    If m_Joken.SoukoKbn_Azuke = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                    End If
                    If m_Joken.SoukoKbn_Azukari = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                    End If

                    If SoukoSb.Length <> 0 Then
                        SQL.Append("(" & SoukoSb.ToString & ") AND")
                    End If

                End If
                SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            SQL.AppendLine(") AS A ")
            ' GROUP BY collapses both parts to one row per key, which the primary key set below
            ' relies on.
            SQL.AppendLine("GROUP BY SOUKO_CD, HIN_CD, KANRI_NO ")
            SQL.AppendLine("ORDER BY SOUKO_CD, HIN_CD, KANRI_NO ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), PO_ds, "Tanpin") < 0 Then
                PO_ErrMsg = "単品の残高取得に失敗しました"
                Exit Try
            End If
            ' With the key in place, rows can be looked up with Rows.Find on SOUKO_CD, HIN_CD and
            ' KANRI_NO. This step is skipped when the query fails. If the "Tanpin" table is
            ' absent, the Tables lookup returns Nothing and the resulting exception ends in the
            ' Catch.
            PO_ds.Tables("Tanpin").PrimaryKey = {PO_ds.Tables("Tanpin").Columns("SOUKO_CD"),
                                                 PO_ds.Tables("Tanpin").Columns("HIN_CD"),
                                                 PO_ds.Tables("Tanpin").Columns("KANRI_NO")}

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        GetZandaka_Tanpin_Chobo = RtnVal

    End Function

    ''' <summary>
    ''' Like GetZandaka_Tanpin_Chobo, but it unions four SELECTs: the zero-quantity period part plus
    ''' three opening parts split by HIN_SYU_BNR. Each key's grouped row therefore adds opening
    ''' stock, ledger rows below class Syukka and ledger rows of class Syukka or above. The
    ''' DEN_BNR_CD list applies only when ZaikoHyoji is not EigyoZaiko.
    ''' </summary>
    Function GetZandaka_Tanpin_Eigyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""
            SQL.Length = 0

            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" SOUKO_CD, ")
            SQL.AppendLine(" HIN_CD, ")
            SQL.AppendLine(" KANRI_NO, ")
            SQL.AppendLine(" IsNull(SUM(START_ZAN_SUR), 0) + IsNull(SUM(START_MI_SEIBI_SUR), 0) AS START_ZAN_SUR, ")
            SQL.AppendLine(" IsNull(SUM(START_MI_SEIBI_SUR), 0) AS START_MI_SEIBI_SUR  ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine("(")
            ' ii runs from 0 to 3. Every part after the first is preceded by UNION ALL, and all
            ' four share the column list and the item, warehouse and KANRI_NO filters.
            For ii As Integer = 0 To 3
                If ii = 0 Then
                    SQL.AppendLine(" /* 期間内発生レコードがあれば取得。レコードだけがほしいので数量は取得しない*/")
                Else
                    SQL.AppendLine(" ")
                    SQL.AppendLine(" UNION ALL ")
                    SQL.AppendLine(" /* 開始残高数量を取得*/")
                End If
                SQL.AppendLine("SELECT ")
                SQL.AppendLine(" R31.SOUKO_CD, ")
                SQL.AppendLine(" R31.HIN_CD, ")
                SQL.AppendLine(" R31.KANRI_NO, ")
                If ii = 0 Then
                    '期間内発生レコード分。集計のためのデータであり、数量は不要
                    SQL.AppendLine(" 0 AS START_ZAN_SUR,  ")
                    SQL.AppendLine(" 0 AS START_MI_SEIBI_SUR  ")
                Else
                    SQL.AppendLine(" (R31.SUR + R31.MI_SEIBI_SUR) AS START_ZAN_SUR,  ")
                    SQL.AppendLine(" R31.MI_SEIBI_SUR AS START_MI_SEIBI_SUR  ")
                End If
                SQL.AppendLine("FROM ")
                SQL.AppendLine(" R31_SOUKO_HIN AS R31 ")
                If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                    SQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
                    SQL.AppendLine(" M52.HIN_CD = R31.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
                End If
                If m_Joken.SoukoKbn_Jisya = False OrElse
                   m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                   m_Joken.SoukoKbn_Azuke = False OrElse
                   m_Joken.SoukoKbn_Azukari = False Then
                    SQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
                    SQL.AppendLine(" M50.SOUKO_CD = R31.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
                End If

                SQL.AppendLine("WHERE ")

                Select Case ii
                    Case 0
                        If m_Joken.Hiduke = 0 Then
                            SQL.AppendLine(" R31.DEN_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                            SQL.AppendLine(" R31.DEN_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
                        Else
                            SQL.AppendLine(" R31.INOUT_YMD >= '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
                            SQL.AppendLine(" R31.INOUT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND ")
                        End If
                    ' Opening stock rows dated before KikanFr with no lower date bound, as in the
                    ' R31 subquery of GetZandaka.
                    Case 1
                        If m_Joken.Hiduke = 0 Then
                            SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                        Else
                            SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                        End If

                        '検収移動分（期首在庫振替も含む）を取り出す
                        SQL.AppendLine("R31.HIN_SYU_BNR = " & CInt(FKDef.genmHinSyuBnr.SystemUse_KaisiZai) & " AND  ")

                    ' Rows from gunyZAIKO_KAISI_YMD up to KikanFr, of classes other than
                    ' SystemUse_KaisiZai and below Syukka.
                    Case 2
                        If m_Joken.Hiduke = 0 Then
                            SQL.AppendLine(" R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                            SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                        Else
                            SQL.AppendLine(" R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                            SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                        End If

                        '売上以外すべて
                        SQL.AppendLine(" R31.HIN_SYU_BNR <> " & CInt(FKDef.genmHinSyuBnr.SystemUse_KaisiZai) & " AND  ")
                        SQL.AppendLine(" R31.HIN_SYU_BNR < '" & CInt(FKDef.genmHinSyuBnr.Syukka) & "' AND  ")

                    ' ii 3: rows dated before KikanFr with no lower bound, of class Syukka or
                    ' above, with a nonempty DEN_BNR_CD and a nonzero DATA_NO.
                    Case Else
                        If m_Joken.Hiduke = 0 Then
                            SQL.AppendLine(" R31.DEN_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                        Else
                            SQL.AppendLine(" R31.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ") '開始年月に制限
                        End If

                        'レンタル以外すべて
                        SQL.AppendLine(" R31.HIN_SYU_BNR >= '" & CInt(FKDef.genmHinSyuBnr.Syukka) & "' AND ")
                        SQL.AppendLine(" R31.DEN_BNR_CD <>'' AND R31.DATA_NO <> 0 AND  ")
                End Select

                If m_Joken.HinCd <> "" Then
                    SQL.AppendLine(" R31.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND")
                End If
                If m_Joken.KanriNo <> "" Then
                    SQL.AppendLine(" R31.KANRI_NO = N'" & SqlEsc(m_Joken.KanriNo) & "' AND")
                End If
                ' In EigyoZaiko mode every DEN_BNR_CD value passes. In the other mode the same
                ' list as GetZandaka_Tanpin_Chobo applies to all four parts.
                If m_Joken.ZaikoHyoji <> ZaikoHyouji.EigyoZaiko Then '営業在庫以外の場合は帳簿用商品は無視
                    SQL.AppendLine(" R31.DEN_BNR_CD IN ('', '1','5','7') AND ")
                End If
                If m_Joken.SoukoCd <> "" Then
                    SQL.AppendLine(" R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND")
                End If
                If m_Joken.ZaikoYou_All = False Then        '在庫用全件の場合、在庫用商品のみ
                    SQL.AppendLine(" M52.ZAIKO_YOUHI = " & CInt(FKDef.genmZaikoYouhi.Need) & " AND ")
                End If
                If m_Joken.SoukoKbn_Jisya = False OrElse
                   m_Joken.SoukoKbn_ZaikoNotNeed = False OrElse
                   m_Joken.SoukoKbn_Azuke = False OrElse
                   m_Joken.SoukoKbn_Azukari = False Then

                    Dim SoukoSb As New StringBuilder

                    SoukoSb.Length = 0

                    If m_Joken.SoukoKbn_Jisya = True Then
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Jisya) & " ")
                    End If
                    If m_Joken.SoukoKbn_ZaikoNotNeed = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.ZaikoNotNeed) & " ")
                    End If
                    If m_Joken.SoukoKbn_Azuke = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azuke) & " ")
                    End If
                    If m_Joken.SoukoKbn_Azukari = True Then
                        If SoukoSb.Length <> 0 Then
                            SoukoSb.Append(" OR ")
                        End If
                        SoukoSb.AppendLine(" M50.SOUKO_KBN = " & CInt(FKDef.genmSoukoKbn.Azukari) & " ")
                    End If

                    If SoukoSb.Length <> 0 Then
                        SQL.Append("(" & SoukoSb.ToString & ") AND")
                    End If

                End If
                SQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            Next
            SQL.AppendLine(") AS A ")
            SQL.AppendLine("GROUP BY SOUKO_CD, HIN_CD, KANRI_NO ")
            SQL.AppendLine("ORDER BY SOUKO_CD, HIN_CD, KANRI_NO ")

            If gcnnMain.ExecuteAdapter(SQL.ToString(), PO_ds, "Tanpin") < 0 Then
                PO_ErrMsg = "単品の残高取得に失敗しました"
                Exit Try
            End If

            ' Same key as GetZandaka_Tanpin_Chobo. The GROUP BY makes each key unique, so setting
            ' the key does not fail on duplicates.
            PO_ds.Tables("Tanpin").PrimaryKey = {PO_ds.Tables("Tanpin").Columns("SOUKO_CD"),
                                                 PO_ds.Tables("Tanpin").Columns("HIN_CD"),
                                                 PO_ds.Tables("Tanpin").Columns("KANRI_NO")}

            RtnVal = 0

        Catch ex As Exception

            Dim stack As New Diagnostics.StackTrace
            Dim fram As Diagnostics.StackFrame = stack.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                     fram.GetMethod.ReflectedType.ToString() & vbNewLine &
                                     fram.GetMethod.Name

        End Try

        GetZandaka_Tanpin_Eigyo = RtnVal

    End Function

End Module
