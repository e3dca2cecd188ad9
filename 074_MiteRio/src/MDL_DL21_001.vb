' Lists order and estimate-request slips that match the screen's search conditions, loads the
' detail lines of the chosen slips for printing, and marks those slips as issued. The Joken
' structure holds both the per-search filters and the company-wide print options; Initialize
' resets them, and ReadUnyo_Kyoyu and WriteUnyo_Kyoyu load and save the print options as "DL21"
' settings. GetData_Denpyo asks SubMakeJokenSql to fill the shared m_JokenSql buffer with clauses
' that each end in "AND", then closes the chain with the company-code condition. GetData_Meisai,
' UpdateFl_CHECK_FL and UpdateFl_DENHA_FL all read the HDATA_NO_CSV column of m_dtPrintOn, so that
' table must already hold rows shaped like the Denpyo result. The data functions return 0 on
' success; on failure they return -255 and put the reason in PO_ErrMsg.
Imports System.Text

Module MDL_DL21_001

    ''' <summary>
    ''' Cleared and rebuilt by SubMakeJokenSql and read by GetData_Denpyo. Every fragment in it ends
    ''' in "AND", so whatever appends it must add one more condition after it.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

#Region "構造体"

    'メイン画面　条件
    Structure Joken
        ''' <summary>
        ''' Tyohyo picks the form. Chyumon filters on the SiharaiMisyori state and DENHA_FL; Irai
        ''' filters on the Mitumori state and CHECK_FL.
        ''' </summary>
        Dim Tyohyo As enmTyohyo             '帳票
        ''' <summary>
        ''' With Yet or Already, the search also tests the form's issued flag for '0' or '1'; with
        ''' All, it tests only the state.
        ''' </summary>
        Dim HakkoKbn As enmHakkoKbn         '発行済区分
        ''' <summary>
        ''' When this is not blank, it replaces the form and issued filters with an exact
        ''' slip-number match. Every later filter still applies.
        ''' </summary>
        Dim HDataNo As String               '条件-伝票データNo
        ''' <summary>
        ''' The From and To values go through Com06_DayFmt and get 00:00:00 and 23:59:59 added, so
        ''' both end days are included in full.
        ''' </summary>
        Dim ChgYmdFr As String              '条件-更新日-From()
        Dim ChgYmdTo As String              '条件-更新日-To()
        Dim Comment As String               '会社関連-コメント
        Dim Chumon_NotPrint_TnkKin As Boolean '会社関連-発注書金額印字しない
        Dim Irai_NotPrint_Nebiki As Boolean '会社関連-見積依頼書値引き印字しない
        Dim SyuyakuOn As Boolean            '会社関連-出荷票表示する
        ''' <summary>
        ''' These two are saved as the enum's integer text and read back with CInt, so the enum
        ''' values must not be renumbered.
        ''' </summary>
        Dim SurInjiDecZero As enmInjiDecimalZero    '会社関連-数量印字小数点以下ゼロ表示
        Dim TankaInjiDecZero As enmInjiDecimalZero  '会社関連-単価印字小数点以下ゼロ表示
        Dim InjiHinCd As Boolean            '会社関連-商品印字内容
        Dim HtuNoFr As String               '条件-見積受注No-From
        Dim HtuNoTo As String               '条件-見積受注No-To
        Dim JyuNoFr As String               '条件-受注No-From
        Dim JyuNoTo As String               '条件-受注No-To
        Dim HtuYmdFr As String              '条件-見積日-From
        Dim HtuYmdTo As String              '条件-見積日-To
        Dim SirskCd As String               '条件-仕入先CD
        ''' <summary>
        ''' Matched case-insensitively against both supplier name columns; a match in either one is
        ''' enough.
        ''' </summary>
        Dim SirskNm_Like As String          '条件-仕入先名(あいまい)
        Dim TokskCd As String               '条件-得意先CD
        Dim GenbaCd As String               '条件-現場
        Dim JigyouCd As String              '条件-事業所
        Dim BukaCd As String                '条件-部課
        Dim TanCd As String                 '条件-担当者
        Dim NoukiYmdFr As String            '条件-納期-From
        Dim NoukiYmdTo As String            '条件-納期-To
        Dim Tekiyou_Like As String          '条件-備考(あいまい)
        Dim HinCd As String                 '条件-品名CD
        Dim HinNm_Like As String            '条件-品名(あいまい)
        Dim Kenmei_Like As String           '条件-件名(あいまい)
        Dim Bikou_Like As String            '条件-品名備考
        ''' <summary>
        ''' All adds no condition; MarkOn and MarkOff test B.CHECK_MK for 1 and 0.
        ''' </summary>
        Dim Mark As enmMark                 '条件-マーク
        Dim Inpman As String                '条件-入力者
        Dim SortSirskCd As Boolean          '条件-並び順-仕入先CD順
        Dim SokudenPreviewOn As Boolean     '条件-速伝プレビュー自動表示
        Dim KoteiInjiNoukiYmd As Boolean    '条件-納期日を印字

        '初期化（ユーザー設定から作成するのはココ！）
        Sub Initialize()

            ' The company-level options get their defaults here, then ReadUnyo_Kyoyu overwrites
            ' them. That call writes into m_Joken, not into this instance, so the stored values
            ' reach this copy only when Initialize is called on m_Joken itself. On any other copy
            ' these defaults stay.
            Tyohyo = enmTyohyo.Chyumon
            HakkoKbn = enmHakkoKbn.Yet
            HDataNo = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            Comment = ""
            Chumon_NotPrint_TnkKin = False
            Irai_NotPrint_Nebiki = True
            SyuyakuOn = False
            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            InjiHinCd = True

            Call ReadUnyo_Kyoyu()

            HtuNoFr = ""
            HtuNoTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            HtuYmdFr = ""
            HtuYmdTo = ""
            SirskCd = ""
            SirskNm_Like = ""
            TokskCd = ""
            GenbaCd = ""
            ' When the setting says LoginJigyou, the office filter starts as the login office.
            ' Otherwise it starts blank, which adds no office condition.
            Select Case gunyKNSK_INIT_JIGYOU
                Case genmKnskInitJigyou.LoginJigyou
                    JigyouCd = gstrInpJigyou
                Case Else
                    JigyouCd = ""
            End Select
            BukaCd = ""
            TanCd = ""
            NoukiYmdFr = ""
            NoukiYmdTo = ""
            Tekiyou_Like = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Mark = enmMark.All
            Inpman = ""
            SortSirskCd = False
            SokudenPreviewOn = True
            KoteiInjiNoukiYmd = False
        End Sub
    End Structure

#End Region

#Region "列挙体"

    '発行済区分
    Public Enum enmHakkoKbn As Integer
        ''' <summary>
        ''' The search turns Yet and Already into a test of the form's issued flag for '0' and '1'.
        ''' All (and any other value) leaves the flag out.
        ''' </summary>
        All = 0
        Yet = 1
        Already = 2
    End Enum

    '印字小数点以下ゼロ表示
    Public Enum enmInjiDecimalZero As Integer
        ''' <summary>
        ''' WriteUnyo_Kyoyu stores this as its integer (for example Space as "2"), and
        ''' ReadUnyo_Kyoyu converts that text back.
        ''' </summary>
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum

    'マーク
    Public Enum enmMark As Integer
        ''' <summary>
        ''' Used only by SubMakeJokenSql, which maps MarkOn and MarkOff to B.CHECK_MK = 1 and = 0.
        ''' </summary>
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    '帳票
    Public Enum enmTyohyo As Integer
        ''' <summary>
        ''' Besides picking the state and flag column, Irai is the only form for which
        ''' GetData_Meisai can drop extra detail codes, through Irai_NotPrint_Nebiki.
        ''' </summary>
        Chyumon = 0
        Irai = 1
    End Enum

#End Region

#Region "プロシージャ"
    ''' <summary>
    ''' DL21用　伝票データ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        ' The result stays -255 on every exit except the final Return 0, including the adapter
        ' failure and the catch block.
        GetData_Denpyo = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            ' The DISTINCT query is wrapped in an outer SELECT so the ORDER BY sorts the
            ' already-deduplicated rows.
            strSQL.AppendLine("SELECT A.* FROM ")
            strSQL.AppendLine("(")
            ' The inner join to D22_HTU_BD gives one row per matching detail line. DISTINCT over
            ' header-only columns turns, say, three matching lines of one slip back into one row.
            strSQL.AppendLine("SELECT DISTINCT ") 'ルート毎に同じ伝票No が複数ＨＩＴするので。
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.HDATA_NO, ")
            strSQL.AppendLine(" H.HTU_NO, ")
            strSQL.AppendLine(" H.HTU_STATE, ")
            strSQL.AppendLine(" H.SIRSK_CD, ")
            strSQL.AppendLine(" H.SIRSK_NM1, ")
            strSQL.AppendLine(" H.SIRSK_NM2, ")
            strSQL.AppendLine(" H.GOTANTOU, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.GENBA_CD, ")
            strSQL.AppendLine(" H.ADR1, ")
            strSQL.AppendLine(" H.ADR2, ")
            strSQL.AppendLine(" H.TELNO, ")
            strSQL.AppendLine(" H.NOUKI_YMD, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            strSQL.AppendLine(" IsNull(GE.GENBA_NM1, '') AS GENBA_NM1, ")
            strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM, ")
            ' The header's own number, as text. GetData_Meisai and the flag updates paste this
            ' value unquoted into an IN (...) list, so it must hold comma-separated numeric
            ' literals.
            strSQL.AppendLine(" CAST(H.HDATA_NO AS varchar(2000)) AS HDATA_NO_CSV ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D21_HTU_HD AS H ")
            ' Because these two joins are inner joins, a header drops out when it has no detail
            ' line passing the filters or its supplier has no master row. The left joins that
            ' follow use IsNull so a missing master row yields '' rather than NULL.
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")

            '条件SQL

            Call SubMakeJokenSql(PO_ErrMsg)

            ' The WHERE clause is m_JokenSql followed by the company condition. Because the first
            ' fragment is always added, m_JokenSql is never empty here.
            strSQL.AppendLine("WHERE ")

            strSQL.Append(m_JokenSql)

            ' This condition ends the AND chain. With only HDataNo "123" given, the WHERE reads
            ' "B.DENKU_CD <> 091 AND H.HDATA_NO = '123' AND H.KAISYA_CD = '…'".
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")


            strSQL.AppendLine(") AS A ")

            strSQL.AppendLine(" ORDER BY ")
            ' Newest slip date first; within one date, HTU_NO in descending text order.
            strSQL.AppendLine(" A.DEN_YMD DESC, A.HTU_NO DESC ")

            Try
                ' Dropping the old "Denpyo" table makes the fill build a fresh one. Remove throws
                ' when no such table exists yet, for example on the first search, and that
                ' exception is ignored.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception

            End Try

            ' A negative adapter result counts as failure; the function then exits with -255 and
            ' the message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Function
            End If

            'データセット-->データテーブルにセット


            m_dtDenpyo = PO_ds.Tables("Denpyo")

            Return 0

        Catch ex As Exception

            ' Frame 0 is this function itself, so the message names this module and method after
            ' the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' データ取得の際の条件SQLを作成する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Clearing the buffer first keeps clauses from an earlier search from piling up.
        m_JokenSql.Length = 0

        Dim strSql As New System.Text.StringBuilder
        Dim ds As DataSet = New DataSet
        SubMakeJokenSql = -255

        With m_Joken
            ' Always added, and on every line of both slips, so m_JokenSql always has at least one
            ' fragment and always ends in "AND ".
            m_JokenSql.AppendLine(" B.DENKU_CD <> 091 AND ")

            ' Single quotes are doubled, so a value containing an apostrophe stays inside the
            ' string literal. Only the Select Case below is skipped; the filters after End If
            ' still apply.
            If .HDataNo <> "" Then
                m_JokenSql.AppendLine(" H.HDATA_NO = '" & .HDataNo.Replace("'", "''") & "' AND ")
            Else
                'ＮＯ指定無しの場合にのみ、その他の項目指定が有効になります

                Select Case .HakkoKbn
                    ' Unissued means flag '0' on the chosen form's column. UpdateFl_DENHA_FL and
                    ' UpdateFl_CHECK_FL set these columns to 1, which moves a printed slip from
                    ' Yet to Already.
                    Case enmHakkoKbn.Yet
                        If .Tyohyo = enmTyohyo.Chyumon Then
                            m_JokenSql.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.SiharaiMisyori) & " AND ")
                            m_JokenSql.AppendLine(" H.DENHA_FL = '0' AND ")
                        Else
                            m_JokenSql.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.Mitumori) & " AND ")
                            m_JokenSql.AppendLine(" H.CHECK_FL = '0' AND ")
                        End If
                    ' Same state test as Yet, but the flag must be '1'.
                    Case enmHakkoKbn.Already
                        If .Tyohyo = enmTyohyo.Chyumon Then
                            m_JokenSql.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.SiharaiMisyori) & " AND ")
                            m_JokenSql.AppendLine(" H.DENHA_FL = '1' AND ")
                        Else
                            m_JokenSql.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.Mitumori) & " AND ")
                            m_JokenSql.AppendLine(" H.CHECK_FL = '1' AND ")
                        End If
                    ' This branch covers All and any value outside the enum: only the form's state
                    ' is tested, with no flag.
                    Case Else '未発行または済の場合は、上記条件を使うので、未選択時は帳票の指定のみ
                        If .Tyohyo = enmTyohyo.Chyumon Then
                            m_JokenSql.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.SiharaiMisyori) & " AND ")
                        Else
                            m_JokenSql.AppendLine(" H.HTU_STATE = " & CInt(FKDef.genmHtuState.Mitumori) & " AND ")
                        End If

                End Select

            End If

            If .ChgYmdFr <> "" Then
                ' For example, a From value that Com06_DayFmt formats as day D becomes H.CHG_YMD
                ' >= 'D 00:00:00', and a To value becomes 'D 23:59:59'.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
            End If

            ' A blank check is made on the trimmed value, but the untrimmed text goes to
            ' Com06_ForSql. The range compares strings, so '9' sorts after '10' unless the numbers
            ' have the same width.
            If .HtuNoFr.Trim <> "" Then
                m_JokenSql.AppendLine(" H.HTU_NO >= '" & Com06_ForSql(.HtuNoFr, False) & "' AND ")
            End If
            If .HtuNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" H.HTU_NO <= '" & Com06_ForSql(.HtuNoTo, False) & "' AND ")
            End If

            ' Slip dates go in as typed, with only quotes doubled. Unlike the update dates, they
            ' are not passed through Com06_DayFmt and get no time part.
            If .HtuYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & .HtuYmdFr.Replace("'", "''") & "' AND ")
            End If
            If .HtuYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & .HtuYmdTo.Replace("'", "''") & "' AND ")
            End If

            If .SirskCd <> "" Then
                m_JokenSql.AppendLine(" H.SIRSK_CD = '" & .SirskCd.Replace("'", "''") & "' AND ")
            End If
            If .SirskNm_Like <> "" Then
                ' Both sides are lowercased, % wraps the text, and the N prefix keeps Unicode
                ' input. The parentheses keep the OR from mixing with the surrounding ANDs.
                m_JokenSql.AppendLine(" (LOWER(H.SIRSK_NM1) LIKE LOWER(N'%" & Com06_ForSql(.SirskNm_Like, False) & "%') OR " & _
                                      " LOWER(H.SIRSK_NM2) LIKE LOWER(N'%" & Com06_ForSql(.SirskNm_Like, False) & "%')) AND ")
            End If

            If .TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & .TokskCd.Replace("'", "''") & "' AND ")
            End If
            If .GenbaCd <> "" Then
                m_JokenSql.AppendLine(" H.GENBA_CD = '" & .GenbaCd.Replace("'", "''") & "' AND ")
            End If
            ' Initialize may already have filled this with the login office.
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & .JigyouCd.Replace("'", "''") & "' AND ")
            End If
            If .BukaCd <> "" Then
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & .BukaCd.Replace("'", "''") & "' AND ")
            End If
            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
            End If

            ' A value of only spaces counts as blank, but a non-blank value is used untrimmed.
            If .NoukiYmdFr.Trim <> "" Then
                m_JokenSql.AppendLine(" H.NOUKI_YMD >= '" & .NoukiYmdFr.Replace("'", "''") & "' AND ")
            End If
            If .NoukiYmdTo.Trim <> "" Then
                m_JokenSql.AppendLine(" H.NOUKI_YMD <= '" & .NoukiYmdTo.Replace("'", "''") & "' AND ")
            End If
            If .Tekiyou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM) LIKE LOWER(N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If
            ' Item code, item name, remarks and the mark all filter detail rows. A slip is listed
            ' when at least one of its lines matches, and DISTINCT then merges the duplicates.
            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & .HinCd.Replace("'", "''") & "' AND ")
            End If
            If .HinNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER(N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
            End If
            If .Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER(N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If
            ' With All, no mark condition is added.
            If .Mark = enmMark.MarkOn Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
            ElseIf .Mark = enmMark.MarkOff Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End If

            If .Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & .Inpman.Replace("'", "''") & "' AND ")
            End If


        End With

        ' Always 0 when it finishes. Exceptions are not caught here and go up to GetData_Denpyo's
        ' catch block.
        Return 0


    End Function
    ''' <summary>
    ''' DL21付帯用　システム項目情報取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        ' Stays -255 unless the final Return 0 is reached.
        GetData_Meisai = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0
            ' No DISTINCT here: one row per detail line, carrying its header, supplier, staff,
            ' office, print-name, customer, site, company and tax data.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.HDATA_NO, ")
            strSQL.AppendLine(" H.HTU_NO, ")
            strSQL.AppendLine(" H.SIRSK_NM1, ")
            strSQL.AppendLine(" H.SIRSK_NM2, ")
            strSQL.AppendLine(" H.POST_NO, ")
            strSQL.AppendLine(" H.ADR1, ")
            strSQL.AppendLine(" H.ADR2, ")
            strSQL.AppendLine(" H.TELNO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.GENBA_CD, ")
            strSQL.AppendLine(" H.NOUKI_YMD, ")
            strSQL.AppendLine(" H.GOTANTOU, ")
            strSQL.AppendLine(" H.TEKI_NM, ")
            strSQL.AppendLine(" H.TAX_PROC_FL, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" B.NOUKI_YMD AS MEI_NOUKI_YMD, ")
            strSQL.AppendLine(" B.ZEIRIT, ")
            ' KAZEI_RM comes from the line's own KAZEI_CD, and is empty when no tax row matches.
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")

            '仕入先
            strSQL.AppendLine(" SK.POST_NO AS SIRSK_POST_NO,")
            strSQL.AppendLine(" SK.ADR1 AS SIRSK_ADR1,")
            strSQL.AppendLine(" SK.ADR2 AS SIRSK_ADR2,")
            strSQL.AppendLine(" SK.KEISYO_NM, ")
            strSQL.AppendLine(" SK.SIRSK_CD,")
            strSQL.AppendLine(" SK.TELNO AS SIRSK_TELNO,")
            strSQL.AppendLine(" SK.FAXNO AS SIRSK_FAXNO,")

            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            strSQL.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            strSQL.AppendLine(" CO.POST_NO AS KAISYA_POST_NO, ")
            strSQL.AppendLine(" CO.ADR1 AS KAISYA_ADR1, ")
            strSQL.AppendLine(" CO.ADR2 AS KAISYA_ADR2, ")
            strSQL.AppendLine(" CO.TELNO AS KAISYA_TELNO, ")
            strSQL.AppendLine(" CO.FAXNO AS KAISYA_FAXNO, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_NM1, '') AS TOKSK_NM1, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_NM2, '') AS TOKSK_NM2, ")
            strSQL.AppendLine(" IsNull(GE.GENBA_NM1, '') AS GENBA_NM1, ")
            strSQL.AppendLine(" IsNull(GE.GENBA_NM2, '') AS GENBA_NM2, ")
            strSQL.AppendLine(" IsNull(GE.POST_NO, '') AS GENBA_POST_NO, ")
            strSQL.AppendLine(" IsNull(GE.ADR1, '') AS GENBA_ADR1, ")
            strSQL.AppendLine(" IsNull(GE.ADR2, '') AS GENBA_ADR2, ")
            strSQL.AppendLine(" IsNull(GE.TEL1, '') AS GENBA_TEL1, ")
            ' A supplier-specific print code and name for the line's item, matched on supplier and
            ' item code; both are empty when there is no mapping.
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3 ")


            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D21_HTU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            '仕入先
            strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON INS.SIRSK_CD = H.SIRSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS GE ON GE.TOKSK_CD = H.TOKSK_CD AND GE.GENBA_CD = H.GENBA_CD AND GE.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The company master is joined on the code alone. Because it is an inner join, a
            ' missing company row returns no lines at all.
            strSQL.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")


            '消費税率は明細(データからとるように変更　2011/05/27
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & 2 & " ")


            ' The WHERE chain is closed by the company-code condition added after the IN list.
            strSQL.AppendLine("WHERE ")

            '見積依頼　特殊処理
            strSQL.AppendLine(" B.DENKU_CD <> 091 AND ")

            ' Code 091 is excluded for every form. Only the request form with Irai_NotPrint_Nebiki
            ' set also excludes codes 012 and 022.
            If m_Joken.Tyohyo = enmTyohyo.Irai AndAlso m_Joken.Irai_NotPrint_Nebiki Then
                strSQL.AppendLine(" B.DENKU_CD <> 012 AND ")
                strSQL.AppendLine(" B.DENKU_CD <> 022 AND ")
            End If

            'チェックが入っている伝票だけを印字するように変更(見積変更時）-----------ADD 2011/05/03
            '印刷対象となる伝票が、20件ついになっているので、そこを踏まえて直します。

            Dim HDATA_NO_CSV As String = ""

            ' Joins the HDATA_NO_CSV of every print row with commas. For example, rows "101" and
            ' "102,103" give "101,102,103". m_dtPrintOn needs at least one row for the list to
            ' have any values.
            For Ctr As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                If Ctr = 0 Then
                    HDATA_NO_CSV = m_dtPrintOn.Rows(Ctr).Item("HDATA_NO_CSV")
                Else
                    HDATA_NO_CSV = HDATA_NO_CSV & "," & m_dtPrintOn.Rows(Ctr).Item("HDATA_NO_CSV")
                End If

            Next
            ' The numbers go in without quotes, so they are read as numeric literals.
            strSQL.AppendLine(" (H.HDATA_NO IN (" & HDATA_NO_CSV & ")) AND  ")

            '------------------------------------------------------------ADD 2011/05/03
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            ' Lines are grouped per slip in LINE_NO order, with slips newest first. The tie-break
            ' is HDATA_NO, not HTU_NO as in the slip list.
            strSQL.AppendLine(" H.DEN_YMD DESC, H.HDATA_NO DESC, B.LINE_NO ASC ")

            Try
                ' The same pattern as for "Denpyo": the old table is dropped, and the error when
                ' it is absent is ignored.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception

            End Try

            ' A negative result means the read failed; the function exits with -255 and the
            ' message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Function
            End If

            'データセット-->データテーブルにセット


            m_dtMeisai = PO_ds.Tables("Meisai")

            Return 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' 見積依頼　発行済みフラグ更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateFl_CHECK_FL(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim JyutyuHd_DS As DataSet

        ' Because every early exit leaves this at -255, the Finally block knows to roll back.
        UpdateFl_CHECK_FL = -255

        Dim gcnErr As Com01Def.Com01Err
        Dim bolTrans As Boolean = False

        Try
            PO_ErrMsg = ""
            ' bolTrans is set only once BeginTrans succeeds, so the Finally block never rolls back
            ' a transaction that never opened.
            gcnErr = gcnnMain.BeginTrans
            If gcnErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            bolTrans = True

            '見積受注ヘッダー
            '印刷対象となる伝票が、20件ついになっているので、そこを踏まえて直します。

            For Ctr As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                ' Each print row is handled as one batch: its number list is read first, then
                ' updated, inside the single transaction.
                Dim HDataNoCSV As String = m_dtPrintOn.Rows(Ctr).Item("HDATA_NO_CSV")

                'ロック
                strSQL.Length = 0
                ' Reads the batch's rows inside the transaction before changing them. LockErr
                ' means another session holds them and Inv means they are gone; either result, or
                ' any other non-Ok code, aborts the whole run and undoes earlier batches.
                strSQL.AppendLine("SELECT CNTER FROM D21_HTU_HD WHERE HDATA_NO IN (" & HDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                JyutyuHd_DS = New DataSet
                gcnErr = gcnnMain.ExecuteAdapter(strSQL.ToString, JyutyuHd_DS, "")
                Select Case gcnErr
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & HDataNoCSV & "）"
                        Exit Function
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & HDataNoCSV & "）"
                        Exit Function
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（受注データNo= " & HDataNoCSV & "）"
                        Exit Function
                End Select
                ' Only the result code of the read matters, so the dataset is released straight
                ' away.
                JyutyuHd_DS.Dispose()
                JyutyuHd_DS = Nothing

                '見積受注ヘッダー
                strSQL.Length = 0
                ' CHECK_FL = 1 is what SubMakeJokenSql tests for Already on the request form. Once
                ' this commits, these slips leave the Yet list.
                strSQL.AppendLine("UPDATE D21_HTU_HD SET CHECK_FL = 1 WHERE HDATA_NO IN (" & HDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                ' Any non-Ok result exits with -255, and the Finally block rolls back every batch
                ' updated so far.
                gcnErr = gcnnMain.RunSql(strSQL.ToString, 0)
                If gcnErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "見積依頼書発行ﾌﾗｸﾞの更新に失敗しました"
                    Exit Function
                End If


            Next


            ' Commit is reached only after every batch has been read and updated. Clearing
            ' bolTrans stops the Finally block from rolling back.
            gcnnMain.Commit()
            bolTrans = False


            Return 0

        Catch ex As Exception

            ' The message names this method, using the same frame-0 lookup as the data readers.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Function

        Finally

            ' The Finally block runs on every exit, including exceptions. It rolls back only when
            ' the result is not 0 and a transaction is still open.
            If UpdateFl_CHECK_FL <> 0 And bolTrans = True Then
                gcnnMain.RollBack()
                bolTrans = False
            End If

        End Try

    End Function
    ''' <summary>
    ''' 見積　注文書発行済みフラグ更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateFl_DENHA_FL(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim JyutyuHd_DS As DataSet

        ' Works like UpdateFl_CHECK_FL; the only differences are the flag column and the error
        ' text.
        UpdateFl_DENHA_FL = -255

        Dim gcnErr As Com01Def.Com01Err
        Dim bolTrans As Boolean = False

        Try
            PO_ErrMsg = ""
            ' bolTrans tracks an open transaction for the rollback in the Finally block.
            gcnErr = gcnnMain.BeginTrans
            If gcnErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            bolTrans = True

            '見積受注ヘッダー

            '印刷対象となる伝票が、20件ついになっているので、そこを踏まえて直します。

            For Ctr As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                ' Each print row's comma-separated numbers are read and then updated as one batch.
                Dim HDataNoCSV As String = m_dtPrintOn.Rows(Ctr).Item("HDATA_NO_CSV")

                'ロック
                strSQL.Length = 0
                ' If any batch fails this read (a lock conflict, a deleted row or another error),
                ' the whole run rolls back.
                strSQL.AppendLine("SELECT CNTER FROM D21_HTU_HD WHERE HDATA_NO IN (" & HDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                JyutyuHd_DS = New DataSet
                gcnErr = gcnnMain.ExecuteAdapter(strSQL.ToString, JyutyuHd_DS, "")
                Select Case gcnErr
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & HDataNoCSV & "）"
                        Exit Function
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & HDataNoCSV & "）"
                        Exit Function
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（受注データNo= " & HDataNoCSV & "）"
                        Exit Function
                End Select
                JyutyuHd_DS.Dispose()
                JyutyuHd_DS = Nothing

                '見積受注ヘッダー
                strSQL.Length = 0
                ' DENHA_FL = 1 moves these slips from Yet to Already on the order-form search.
                strSQL.AppendLine("UPDATE D21_HTU_HD SET DENHA_FL = 1 WHERE HDATA_NO IN (" & HDataNoCSV & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                gcnErr = gcnnMain.RunSql(strSQL.ToString, 0)
                If gcnErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "注文書発行ﾌﾗｸﾞの更新に失敗しました"
                    Exit Function
                End If


            Next


            ' Commit happens only after every batch succeeds; clearing bolTrans skips the
            ' rollback.
            gcnnMain.Commit()
            bolTrans = False


            Return 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Function

        Finally

            ' On any non-zero exit while the transaction is open, every update in this run is
            ' undone.
            If UpdateFl_DENHA_FL <> 0 And bolTrans = True Then
                gcnnMain.RollBack()
                bolTrans = False
            End If

        End Try

    End Function
    ''' <summary>
    ''' 共有項目読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadUnyo_Kyoyu()

        Dim strErrMsg As String = ""

        Try
            Dim strSetteiCd As String = ""

            ' Only "1" turns the option on; any other text, including empty, turns it off. This
            ' means the Initialize default of True for Irai_NotPrint_Nebiki survives only when "1"
            ' is stored.
            Call FK01_GetUnyoInfoOne("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", strSetteiCd, strErrMsg, "", "", "")
            If strSetteiCd = "1" Then
                m_Joken.Chumon_NotPrint_TnkKin = True
            Else
                m_Joken.Chumon_NotPrint_TnkKin = False
            End If

            ' Resetting to empty before each read stops the previous key's value from carrying
            ' over if this read returns nothing.
            strSetteiCd = ""
            Call FK01_GetUnyoInfoOne("DL21", "", "IRAI_NOT_PRINT_NEBIKI", strSetteiCd, strErrMsg, "", "", "")
            If strSetteiCd = "1" Then
                m_Joken.Irai_NotPrint_Nebiki = True
            Else
                m_Joken.Irai_NotPrint_Nebiki = False
            End If

            strSetteiCd = ""
            Call FK01_GetUnyoInfoOne("DL21", "", "SYUYAKU_ON", strSetteiCd, strErrMsg, "", "", "")
            If strSetteiCd = "1" Then
                m_Joken.SyuyakuOn = True
            Else
                m_Joken.SyuyakuOn = False
            End If

            strSetteiCd = ""
            Call FK01_GetUnyoInfoOne("DL21", "", "COMMENT", strSetteiCd, strErrMsg, "", "", "")
            ' The comment is trimmed, so surrounding spaces saved by WriteUnyo_Kyoyu are not kept
            ' on reload.
            m_Joken.Comment = strSetteiCd.Trim

            strSetteiCd = ""
            Call FK01_GetUnyoInfoOne("DL21", "", "SUR_INJI_DEC_ZERO", strSetteiCd, strErrMsg, "", "", "")
            ' CInt throws on empty or non-numeric text, and the catch then keeps the current value
            ' (Space after Initialize). A stored "1" becomes Zero.
            Try
                m_Joken.SurInjiDecZero = CInt(strSetteiCd)
            Catch ex As Exception

            End Try

            strSetteiCd = ""
            Call FK01_GetUnyoInfoOne("DL21", "", "TANKA_INJI_DEC_ZERO", strSetteiCd, strErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(strSetteiCd)
            Catch ex As Exception

            End Try

            strSetteiCd = ""
            Call FK01_GetUnyoInfoOne("DL21", "", "INJI_HIN_CD", strSetteiCd, strErrMsg, "", "", "")
            ' The reverse rule: only "0" turns it off, so empty or any other text gives True,
            ' matching the Initialize default.
            If strSetteiCd = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' 共有項目書き込み
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteUnyo_Kyoyu()

        Dim strErrMsg As String = ""

        Try

            ' Booleans are written as "1" and "0", the same text ReadUnyo_Kyoyu tests for.
            If m_Joken.Chumon_NotPrint_TnkKin = True Then
                Call FK01_WriteUnyoInfo("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", "1", strErrMsg, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", "0", strErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.Irai_NotPrint_Nebiki = True Then
                Call FK01_WriteUnyoInfo("DL21", "", "IRAI_NOT_PRINT_NEBIKI", "1", strErrMsg, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL21", "", "IRAI_NOT_PRINT_NEBIKI", "0", strErrMsg, True, True, "", "", "", "")
            End If
            If m_Joken.SyuyakuOn = True Then
                Call FK01_WriteUnyoInfo("DL21", "", "SYUYAKU_ON", "1", strErrMsg, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL21", "", "SYUYAKU_ON", "0", strErrMsg, True, True, "", "", "", "")
            End If

            ' Saved untrimmed; ReadUnyo_Kyoyu trims it when reading it back.
            Call FK01_WriteUnyoInfo("DL21", "", "COMMENT", m_Joken.Comment, strErrMsg, True, True, "", "", "", "")

            ' Both enums are saved as integer text, such as "2" for Space, which ReadUnyo_Kyoyu
            ' turns back into the enum with CInt.
            Call FK01_WriteUnyoInfo("DL21", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")

            Call FK01_WriteUnyoInfo("DL21", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")


            ' Saved as "1" or "0". On reload only "0" turns it off, and any exception during
            ' saving is dropped, so the caller gets no error.
            If m_Joken.InjiHinCd = True Then
                Call FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_CD", "1", strErrMsg, True, True, "", "", "", "")
            Else
                Call FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_CD", "0", strErrMsg, True, True, "", "", "", "")
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Module
