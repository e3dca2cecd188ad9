' Loads a maintenance sales slip, chosen by its data number, into the form's history list m_Rireki
' and resolves its customer for quick display. ErrCheck_QuickDsp tries the current header first
' and falls back to the log tables, limited to deleted entries, only when that read returns 15.
' Each header reader builds a SELECT with left joins to master tables and runs it through
' FK01.gcnnMain.ExecuteAdapter. It maps rows with SetToStructHd and reads the item bodies before
' appending the header to m_Rireki. The log readers nest three levels: header log, body log
' grouped by detail sequence, and maintenance detail log grouped by line number, each filling a
' list owned by the level above. The readers share one return rule: 0 on success, 15 when
' ExecuteAdapter reports Inv, and -255 for other failures or exceptions, with PO_ErrMsg set by the
' failing step.
Imports FarPoint.Win.Spread
Imports FarPoint.Win

Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001

    'データNo
    '得意先マスタ用クラス
    '得意先データ
    '履歴ヘッダ情報
    '現在の履歴

    '-------------------------------------------------------------------------------
    '　概　要：クイック参照用のデータを抽出
    '　引　数：PO_ErrMsg　：エラーメッセージ
    '　戻り値：0：正常, -255:エラー
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' Starts as -255 so every GoTo to the exit label and every caught exception returns
        ' failure; only the end of the Try sets 0.
        Dim nRtn As Integer = -255

        Try
            '初期化
            PO_ErrMsg = ""

            ' A result of 15 is treated as "slip not found" in the current table; any other
            ' non-zero result is a hard failure and exits with the reader's message.
            Dim nRet As Integer = Read_D57_SEIBIURI_HD(m_nDataNo, PO_ErrMsg)
            ' When the current header is missing, the history is read with PI_DelOnly = True, so
            ' only log rows flagged as deleted are loaded. If those are also missing (15), the
            ' error names m_nDataNo so the user can see which slip number failed.
            If nRet = 0 Then
                '正常
            ElseIf nRet = 15 Then
                '履歴を検索
                nRet = Read_DR57_SEIBIURI_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                If nRet = 0 Then
                    '成功の場合は、処理なし
                ElseIf nRet = 15 Then
                    ' PO_ErrMsg is empty here, because the reader clears it and sets no text on
                    ' the Inv path, so this message is the only explanation the caller gets.
                    PO_ErrMsg = "指定された整備売上伝票は存在しません。" + vbCrLf + _
                                "（整備売上データヘッダ　データNo[" & CStr(m_nDataNo) & "]）"
                    GoTo ErrCheckQD_Exit
                Else
                    GoTo ErrCheckQD_Exit
                End If
            Else
                ' Covers -255 from the current-header read; PO_ErrMsg already holds that reader's
                ' message.
                GoTo ErrCheckQD_Exit
            End If

            '得意先マスタを検索
            m_nRirekiPos = 0
            ' The customer is taken from m_Rireki(0), the first entry in the list, and
            ' m_nRirekiPos is reset to point at it. m_Toksk is cleared first so that a missing
            ' customer (15) leaves an initialized record rather than data from an earlier slip.
            m_Toksk.Initialize(False)
            ' defFindSiyoKbn.All is passed so the customer is found whatever its usage flag is,
            ' since the slip may refer to a customer that is no longer in active use.
            nRet = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If nRet = 0 Then
                m_Toksk = m_clsToksk.myData
            ElseIf nRet = 15 Then
                '該当なし
            Else
                ' Only results other than 0 and 15 fail the check; a missing customer is not an
                ' error.
                GoTo ErrCheckQD_Exit
            End If

            nRtn = 0
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names
            ' ErrCheck_QuickDsp rather than the place the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        End Try
' The label sits outside the Try, so GoTo jumps leave nRtn at -255 and return it with whatever
' message was set.
ErrCheckQD_Exit:
        Return nRtn
    End Function

    ''' <summary>
    ''' Reads all log headers for PI_DataNo in the current company, optionally only deleted ones,
    ''' and appends each to m_Rireki with its body lines. Entries appended before a failure stay in
    ''' m_Rireki even though the function returns -255.
    ''' </summary>
    Private Function Read_DR57_SEIBIURI_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, _
                                               Optional ByVal PI_DelOnly As Boolean = False) As Integer
        Dim nRtn As Integer = -255
        Dim nComRtn As Com01Def.Com01Err

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        ' The same instance is filled by SetToStructHd on every row and then passed to
        ' m_Rireki.Add.
        Dim one As HistoryEntry = New HistoryEntry

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SHL.*, ")
            ' ISNULL defaults make every left-joined column non-null ('' or 0) when the inspection
            ' header or a master row is missing, so row mapping never sees DBNull for these
            ' fields.
            strSQL.AppendLine(" ISNULL(D53.KENSYU_NO, 0) AS KENSYU_NO, ")
            strSQL.AppendLine(" ISNULL(D53.TOKSK_CD, '') AS TOKSK_CD, ")
            strSQL.AppendLine(" ISNULL(D53.TOKSK_NM1, '') AS TOKSK_NM1, ")
            strSQL.AppendLine(" ISNULL(D53.TOKSK_NM2, '') AS TOKSK_NM2, ")
            strSQL.AppendLine(" ISNULL(D53.GENBA_CD, '') AS GENBA_CD, ")
            strSQL.AppendLine(" ISNULL(D53.SOUKO_CD, '') AS SOUKO_CD, ")
            strSQL.AppendLine(" ISNULL(D53.HENK_YMD, '') AS HENK_YMD, ")
            strSQL.AppendLine(" ISNULL(D53.LEASE_END_YMD, '') AS LEASE_END_YMD, ")
            strSQL.AppendLine(" ISNULL(D53.KENSYU_YMD, '') AS KENSYU_YMD, ")
            strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" ISNULL(M33.GENBA_NM1, '') AS GENBA_NM1, ")
            strSQL.AppendLine(" ISNULL(M33.GENBA_NM2, '') AS GENBA_NM2, ")
            ' A second join to M29_TANTO resolves the input person (INPMAN) separately from the
            ' responsible staff (TAN_CD), and it is aliased to INPMAN_RM to avoid a name clash
            ' with TAN_RM.
            strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR57_SEIBIURI_HD_LOG AS SHL ")
            strSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            strSQL.AppendLine("   D53.KENSYU_DATA_NO = SHL.KENSYU_DATA_NO AND ")
            ' Every join is pinned to FK01.gstrKaiCd so that master rows from other companies with
            ' the same codes are not matched.
            strSQL.AppendLine("   D53.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("  (D53.KAISYA_CD = M50.KAISYA_CD AND ")
            strSQL.AppendLine("   D53.SOUKO_CD = M50.SOUKO_CD) ")
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS M33 ON ")
            strSQL.AppendLine("   M33.TOKSK_CD = D53.TOKSK_CD AND ")
            strSQL.AppendLine("   M33.GENBA_CD = D53.GENBA_CD AND ")
            strSQL.AppendLine("   M33.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSQL.AppendLine("   TN.TAN_CD = SHL.TAN_CD AND ")
            strSQL.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSQL.AppendLine("   JG.JIGYOU_CD = SHL.JIGYOU_CD AND ")
            strSQL.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSQL.AppendLine("   TN2.TAN_CD = SHL.INPMAN AND ")
            strSQL.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SHL.SEIBIURI_DATA_NO = " & CStr(PI_DataNo) & " AND ")
            ' With PI_DelOnly the filter keeps only rows whose LOG_FL equals genmLogKbn.Delete;
            ' otherwise every log kind for the data number is returned.
            If PI_DelOnly = True Then
                'ログフラグが「削除」のデータを取得
                strSQL.AppendLine(" SHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")
            End If
            strSQL.AppendLine(" SHL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' Ascending MNT_YMD order means entries are appended to m_Rireki oldest first.
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" SHL.MNT_YMD ")

            ds = New DataSet()

            nComRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            ' Inv becomes 15 with PO_ErrMsg left empty; any other failure keeps -255 and sets a
            ' fixed message. Exit Try skips nRtn = 0, and Finally still runs.
            If nComRtn <> Com01Def.Com01Err.Suc Then
                If nComRtn = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                Else
                    PO_ErrMsg = "整備売上履歴データヘッダの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            '取得済みのレコードを処理
            For ii As Integer = 0 To ds.Tables(0).Rows.Count - 1

                ' The body read runs for each header before it is added, so a header enters
                ' m_Rireki only after its lines are loaded. A 15 from the body read is not below
                ' 0, so a header with no body rows is still added.
                Call SetToStructHd(ds.Tables(0).Rows(ii), one)

                '明細ボディを取得
                If Read_DR58_SEIBIURI_BD_LOG(one, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                m_Rireki.Add(one)

            Next ii

            ' Zero rows with a successful ExecuteAdapter also reach here, returning 0 with nothing
            ' added.
            nRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            ' The inner Try keeps a failure in Dispose from replacing the result or message
            ' already set.
            Try
                'データセットの廃棄
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Loads the body log lines belonging to one header entry, matching it on the entry's data
    ''' number, MNT_YMD and KAISYA_CD, and adds one ItemDetail per detail sequence to PO_OneHd.Bd.
    ''' PO_OneHd.Bd must already hold a list, because items are added to it directly.
    ''' </summary>
    Private Function Read_DR58_SEIBIURI_BD_LOG(ByRef PO_OneHd As HistoryEntry, ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim nComRtn As Com01Def.Com01Err

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim one As ItemDetail = New ItemDetail
        ' -255 marks that no sequence group has started yet; it decides whether a pending item
        ' must be flushed.
        Dim wkSeq As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SBL.*, ")
            strSQL.AppendLine(" ISNULL(D54.HIN_CD, '') AS HIN_CD, ")
            strSQL.AppendLine(" ISNULL(D54.KIKAKU, '') AS KIKAKU, ")
            strSQL.AppendLine(" ISNULL(D54.SIRSK_CD, '') AS SIRSK_CD, ")
            strSQL.AppendLine(" ISNULL(D54.LEASE_END_YMD, '') AS LEASE_END_YMD, ")
            strSQL.AppendLine(" ISNULL(D54.SUR, 0) AS SUR, ")
            strSQL.AppendLine(" ISNULL(D54.BIKOU, '') AS BIKOU, ")
            strSQL.AppendLine(" ISNULL(M52.HIN_NM, '') AS HIN_NM, ")
            strSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            strSQL.AppendLine(" ISNULL(M42_ME.SIRSK_RM, '') AS MESSON_SIRSK_RM, ")
            strSQL.AppendLine(" ISNULL(M42_ZE.SIRSK_RM, '') AS ZENSON_SIRSK_RM, ")
            ' SumSeibiSur is the total SUR of the maintenance detail log lines for the same data
            ' number, sequence and MNT_YMD. For example, lines with SUR 2 and 3 give 5, and 0 when
            ' none exist.
            strSQL.AppendLine(" ISNULL(SBS.SumSeibiSur, 0) AS SumSeibiSur, ")
            strSQL.AppendLine(" ISNULL(M52.SEIBI_BNR_CD, '') AS Hin_SEIBI_BNR_CD, ")
            strSQL.AppendLine(" ISNULL(M52.TANI_NM, '') AS Hin_TANI_NM, ")
            strSQL.AppendLine(" ISNULL(M72.SEIBI_BNR_NM, '') AS Hin_SEIBI_BNR_NM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR58_SEIBIURI_BD_LOG AS SBL ")
            strSQL.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            strSQL.AppendLine("   SBL.KENSYU_DATA_NO = D54.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("   SBL.KENSYU_MEI_SEQ = D54.KENSYU_MEI_SEQ AND ")
            strSQL.AppendLine("   D54.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            strSQL.AppendLine("   SR.SIRSK_CD = D54.SIRSK_CD AND ")
            strSQL.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("   M52.HIN_CD = D54.HIN_CD AND ")
            strSQL.AppendLine("   M52.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M72_SEIBI_BNR AS M72 ON ")
            strSQL.AppendLine("   M52.SEIBI_BNR_CD = M72.SEIBI_BNR_CD AND ")
            strSQL.AppendLine("   M72.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_ME ON ")
            strSQL.AppendLine("   M42_ME.SIRSK_CD = SBL.MESSON_SIRSK_CD AND ")
            strSQL.AppendLine("   M42_ME.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_ZE ON ")
            strSQL.AppendLine("   M42_ZE.SIRSK_CD = SBL.ZENSON_SIRSK_CD AND ")
            strSQL.AppendLine("   M42_ZE.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            ' The derived table groups the detail log by data number, sequence and MNT_YMD before
            ' joining, so the sum adds no extra rows to the body result.
            strSQL.AppendLine(" LEFT JOIN ( ")
            strSQL.AppendLine(" SELECT ")
            strSQL.AppendLine("  SEIBIURI_DATA_NO, ")
            strSQL.AppendLine("  SEIBIURI_MEI_SEQ, ")
            strSQL.AppendLine("  MNT_YMD, ")
            strSQL.AppendLine("  SUM(SUR) AS SumSeibiSur ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  DR58_SEIBIURI_BD_SEIBI_LOG ")
            strSQL.AppendLine(" WHERE ")
            strSQL.AppendLine("  KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" GROUP BY ")
            strSQL.AppendLine("  SEIBIURI_DATA_NO, SEIBIURI_MEI_SEQ, MNT_YMD ")
            strSQL.AppendLine(" ) AS SBS ON ")
            strSQL.AppendLine("  SBS.SEIBIURI_DATA_NO = SBL.SEIBIURI_DATA_NO AND ")
            strSQL.AppendLine("  SBS.SEIBIURI_MEI_SEQ = SBL.SEIBIURI_MEI_SEQ AND ")
            strSQL.AppendLine("  SBS.MNT_YMD = SBL.MNT_YMD ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SBL.SEIBIURI_DATA_NO = " & CStr(PO_OneHd.SEIBIURI_DATA_NO) & " AND ")
            strSQL.AppendLine(" SBL.MNT_YMD = '" & PO_OneHd.MNT_YMD & "' AND ")
            ' The company filter uses the header entry's own KAISYA_CD, while the joins use
            ' FK01.gstrKaiCd.
            strSQL.AppendLine(" SBL.KAISYA_CD = '" & PO_OneHd.KAISYA_CD & "' ")

            strSQL.AppendLine("ORDER BY ")
            ' Ordering by SEIBIURI_MEI_SEQ keeps equal sequences adjacent, which the control-break
            ' loop below depends on.
            strSQL.AppendLine(" SBL.SEIBIURI_MEI_SEQ, SBL.MNT_YMD ")

            ds = New DataSet()

            nComRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            If nComRtn <> Com01Def.Com01Err.Suc Then
                If nComRtn = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                Else
                    PO_ErrMsg = "整備売上履歴データボディの読み込みに失敗しました。"
                End If
                Exit Try
            End If


            Dim tb As DataTable = ds.Tables(0)

            '取得済みのレコードを処理
            For ii As Integer = 0 To tb.Rows.Count - 1

                ' Control break on sequence: a new value first flushes the previous item, then
                ' maps this row. Rows repeating the current sequence are skipped, so sequences
                ' 1,1,2 yield two items, each built from the first row of its group.
                If CInt(tb.Rows(ii)("SEIBIURI_MEI_SEQ")) <> wkSeq Then
                    '最初以外は、前のレコードを追加する
                    If wkSeq <> -255 Then
                        ' A fresh list is assigned just before the detail read, because that read
                        ' adds into PO_OneBd.Bd_Seibi. An item with no detail rows (15) is still
                        ' added with an empty list.
                        one.Bd_Seibi = New List(Of typBd_Seibi)
                        '整備詳細を取得
                        If Read_DR58_SEIBIURI_BD_SEIBI_LOG(one, PO_OneHd.MNT_YMD, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                        'ワンレコードをセット
                        PO_OneHd.Bd.Add(one)
                    End If

                    wkSeq = CInt(tb.Rows(ii)("SEIBIURI_MEI_SEQ"))
                    ' The same ItemDetail instance is filled again for each new sequence after the
                    ' previous one has been added.
                    Call SetToStructBd(tb.Rows(ii), one)
                End If

            Next ii

            '最後のレコードを処理
            If wkSeq <> -255 Then
                ' The last group has no following sequence change to trigger its flush, so it is
                ' completed here. With zero rows wkSeq is still -255 and nothing is added.
                one.Bd_Seibi = New List(Of typBd_Seibi)
                '整備詳細を取得
                If Read_DR58_SEIBIURI_BD_SEIBI_LOG(one, PO_OneHd.MNT_YMD, PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                'ワンレコードをセット
                PO_OneHd.Bd.Add(one)
            End If
            tb = Nothing

            ' Reaches 0 also for an empty result, so callers see success with no items.
            nRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            Try
                'データセットの廃棄
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRtn
    End Function


    ''' <summary>
    ''' Loads the maintenance detail log lines of one body item for the given MNT_YMD and adds one
    ''' typBd_Seibi per line number to PO_OneBd.Bd_Seibi, which the caller must have assigned. The
    ''' MNT_YMD comes from the header entry, so the details match the same history snapshot as their
    ''' body.
    ''' </summary>
    Private Function Read_DR58_SEIBIURI_BD_SEIBI_LOG(ByRef PO_OneBd As ItemDetail, _
                                               ByVal PI_MNT_YMD As String, _
                                               ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim nComRtn As Com01Def.Com01Err

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim one As typBd_Seibi = New typBd_Seibi
        Dim wkSeq As Integer = -255

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SBSL.*, ")
            strSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR58_SEIBIURI_BD_SEIBI_LOG AS SBSL ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            strSQL.AppendLine("   SR.SIRSK_CD = SBSL.SIRSK_CD AND ")
            strSQL.AppendLine("   SR.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            strSQL.AppendLine("WHERE ")
            ' Both the data number and the sequence come from the item already mapped by
            ' SetToStructBd, so this must run after that mapping.
            strSQL.AppendLine(" SBSL.SEIBIURI_DATA_NO = " & CStr(PO_OneBd.SEIBIURI_DATA_NO) & " AND ")
            strSQL.AppendLine(" SBSL.SEIBIURI_MEI_SEQ = " & CStr(PO_OneBd.SEIBIURI_MEI_SEQ) & " AND ")
            strSQL.AppendLine(" SBSL.MNT_YMD = '" & PI_MNT_YMD & "' AND ")
            strSQL.AppendLine(" SBSL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("ORDER BY ")
            ' Rows are sorted by line number within the sequence, so equal line numbers are
            ' adjacent for the control break below.
            strSQL.AppendLine(" SBSL.SEIBIURI_MEI_SEQ, SBSL.SEIBIURI_LINE_NO ")

            ds = New DataSet()

            nComRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            If nComRtn <> Com01Def.Com01Err.Suc Then
                If nComRtn = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                Else
                    PO_ErrMsg = "整備売上履歴ボディ(整備詳細) の読み込みに失敗しました。"
                End If
                Exit Try
            End If


            Dim tb As DataTable = ds.Tables(0)

            '取得済みのレコードを処理
            For ii As Integer = 0 To tb.Rows.Count - 1

                ' Same control break as the body reader, keyed on SEIBIURI_LINE_NO: only the first
                ' row of each line number is mapped, and the previous line is added when the
                ' number changes.
                If CInt(tb.Rows(ii)("SEIBIURI_LINE_NO")) <> wkSeq Then
                    '最初以外は、前のレコードを追加する
                    If wkSeq <> -255 Then

                        'ワンレコードをセット
                        PO_OneBd.Bd_Seibi.Add(one)
                    End If

                    wkSeq = CInt(tb.Rows(ii)("SEIBIURI_LINE_NO"))
                    Call SetToStructBd_Seibi(tb.Rows(ii), one)
                End If

            Next ii

            '最後のレコードを処理
            If wkSeq <> -255 Then

                'ワンレコードをセット
                PO_OneBd.Bd_Seibi.Add(one)
            End If
            tb = Nothing

            ' An empty result leaves Bd_Seibi empty and still returns 0.
            nRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            Try
                'データセットの廃棄
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Reads the current header for PI_DataNo and appends it to m_Rireki with its body from
    ''' Read_D58_SEIBIURI_BD. Only the first returned row is used, and there is no ORDER BY.
    ''' </summary>
    Private Function Read_D57_SEIBIURI_HD(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255
        Dim nComRtn As Com01Def.Com01Err

        Dim strSQL As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim one As HistoryEntry = New HistoryEntry

        Try
            PO_ErrMsg = ""

            'SQL文の生成
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SH.*, ")
            ' A constant 0 supplies LOG_FL, which the current table lacks, so this row has the
            ' same column set as a log row and SetToStructHd can map both.
            strSQL.AppendLine(" 0 AS LOG_FL, ")
            strSQL.AppendLine(" ISNULL(D53.KENSYU_NO, 0) AS KENSYU_NO, ")
            strSQL.AppendLine(" ISNULL(D53.TOKSK_CD, '') AS TOKSK_CD, ")
            strSQL.AppendLine(" ISNULL(D53.TOKSK_NM1, '') AS TOKSK_NM1, ")
            strSQL.AppendLine(" ISNULL(D53.TOKSK_NM2, '') AS TOKSK_NM2, ")
            strSQL.AppendLine(" ISNULL(D53.GENBA_CD, '') AS GENBA_CD, ")
            strSQL.AppendLine(" ISNULL(D53.SOUKO_CD, '') AS SOUKO_CD, ")
            strSQL.AppendLine(" ISNULL(D53.HENK_YMD, '') AS HENK_YMD, ")
            strSQL.AppendLine(" ISNULL(D53.LEASE_END_YMD, '') AS LEASE_END_YMD, ")
            strSQL.AppendLine(" ISNULL(D53.KENSYU_YMD, '') AS KENSYU_YMD, ")
            strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSQL.AppendLine(" ISNULL(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" ISNULL(M33.GENBA_NM1, '') AS GENBA_NM1, ")
            strSQL.AppendLine(" ISNULL(M33.GENBA_NM2, '') AS GENBA_NM2, ")
            strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D57_SEIBIURI_HD AS SH ")
            strSQL.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            strSQL.AppendLine("   D53.KENSYU_DATA_NO = SH.KENSYU_DATA_NO AND ")
            strSQL.AppendLine("   D53.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("  (D53.KAISYA_CD = M50.KAISYA_CD AND ")
            strSQL.AppendLine("   D53.SOUKO_CD = M50.SOUKO_CD) ")
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS M33 ON ")
            strSQL.AppendLine("   M33.TOKSK_CD = D53.TOKSK_CD AND ")
            strSQL.AppendLine("   M33.GENBA_CD = D53.GENBA_CD AND ")
            strSQL.AppendLine("   M33.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSQL.AppendLine("   TN.TAN_CD = SH.TAN_CD AND ")
            strSQL.AppendLine("   TN.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSQL.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
            strSQL.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSQL.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ")
            strSQL.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SH.SEIBIURI_DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" SH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet()

            nComRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            If nComRtn <> Com01Def.Com01Err.Suc Then
                If nComRtn = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                Else
                    PO_ErrMsg = "整備売上データヘッダの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' A 15 from the body read is not below 0, so the header is still added when it has no
            ' body lines.
            Call SetToStructHd(ds.Tables(0).Rows(0), one)

            '明細ボディを取得
            If Read_D58_SEIBIURI_BD(one, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' Added last, so a failed body read leaves m_Rireki unchanged for the current header.
            m_Rireki.Add(one)

            nRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            Try
                'データセットの廃棄
                If ds Is Nothing = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRtn
    End Function

End Class
