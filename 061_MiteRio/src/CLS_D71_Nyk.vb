Public Class CLS_D71_Nyk
    Private Const C_CLASS_NAME As String = "CLS_D71_Nyk"

    ''' <summary>
    ''' Per-slip and per-line instruction that the writers branch on. Skip (0) is what both
    ''' Initialize methods set, so a struct nobody marked is passed over by WriteFromList and by the
    ''' body loops. InsertOneDenpyo acts only on Add bodies, while UpdateOneDenpyo acts on Add, Upd
    ''' and Del bodies.
    ''' </summary>
    Public Enum enmKouSiji As Integer            '更新指示
        Del = -1                '削除
        Skip = 0                '処理をしない
        Add = 1                 '追加
        Upd = 2                 '更新
    End Enum

    ''' <summary>
    ''' Database gateway supplied to the constructor. Every query, statement, BeginTrans, Commit and
    ''' RollBack in this class goes through it, so when a caller has opened a transaction on the
    ''' same object, writes made here with PI_CanCommit False run inside that caller's transaction.
    ''' </summary>
    Private m_Com01 As Com01
    ''' <summary>
    ''' Search conditions that MakeSqlRead turns into the WHERE and ORDER BY clauses. The field is
    ''' public so callers can fill it before GetDenpyoLst, but GetOneDenpyo and DeleteOneDenpyo
    ''' reinitialize and overwrite it, so a caller must set its conditions again after calling
    ''' either of them.
    ''' </summary>
    Public m_Joken As gtypSearch                    '検索条件

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        'Com01関連
        If PI_Com01 Is Nothing Then
            ' Fails at construction because every method depends on m_Com01; without this check
            ' the object would be created and fail only at its first database call, with a less
            ' specific message.
            Throw New Exception("CLS_D71_Nyk初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01

        '初期化
        m_Joken.Initialize()

    End Sub


#Region "データ取得処理"
    ''' <summary>
    ''' 指定されたデータ番号の入金データを取得する
    ''' </summary>
    ''' <param name="PI_DataNo">   (INT)      入金データ番号</param>
    ''' <param name="PO_Struct">   (OUT)      入金データ取得情報</param>
    ''' <param name="PO_ErrMsg">   (OUT)      エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">(IN)(省略可) データヘッダのみ取得(ボディは取得しない)</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <remarks></remarks>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer,
                                 ByRef PO_Struct As gtypNykHd,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' -255 is the failure default; only the no-match branch (15) and the full success path (0)
        ' change it, so a failed read or any exception returns -255 with a message.
        Dim rtn As Integer = -255
        Dim ds As DataSet = Nothing
        Dim SqlTxt As String
        Dim intCnt As Integer

        Try
            PO_ErrMsg = ""

            ' Overwrites the shared conditions with a single-number range: PI_DataNo 120 produces
            ' NH.DATA_NO >= 120 AND NH.DATA_NO <= 120 under the default ORDER BY. A value of 0
            ' adds no DATA_NO condition at all, because MakeSqlRead treats 0 as an unset bound.
            With m_Joken
                .Initialize()
                .DataNo_Fr = PI_DataNo              '入金データ番号
                .DataNo_To = PI_DataNo              '入金データ番号
            End With

            ' With PI_GetHdOnly False the SELECT inner-joins D72_NYUKN_BD, so one row comes back
            ' per body line and every row repeats the same header columns.
            SqlTxt = MakeSqlRead(PI_GetHdOnly)

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(SqlTxt, ds, "")
            ' Inv means the query matched nothing; the method then returns 15 with PO_ErrMsg left
            ' empty, which lets callers tell an absent slip apart from a read failure (-255 with a
            ' message).
            Select Case ret
                Case Com01Def.Com01Err.Ok               '成功

                Case Com01Def.Com01Err.Inv              '対象なし
                    rtn = 15
                    GoTo PROC_EXIT

                Case Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                    GoTo PROC_EXIT
            End Select

            ' The whole result is held in the first table of ds; when bodies are requested, a
            ' header that has no D72 rows produces no rows because of the inner join.
            Dim dt As DataTable = ds.Tables(0)

            '表示対象の入金データの内容を構造体にセット
            Dim dr As DataRow = dt.Rows(0)
            ' Header columns repeat on every joined row, so row 0 alone fills the header.
            ' SetToStructHd reinitializes PO_Struct first, discarding whatever the caller passed
            ' in, including any earlier Bd list.
            SetToStructHd(dr, PO_Struct)        'データNo.１のデータ

            If PI_GetHdOnly = False Then
                '構造体のデータボディ情報にセット
                For intCnt = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(intCnt)
                    ' Each row appends one gtypNykBd to PO_Struct.Bd in query order, which by
                    ' default is LINE_NO ascending; Max_MEI_SEQ ends as the largest MEI_SEQ among
                    ' them.
                    SetToStructBd(dr, PO_Struct)      '入金データボディへのデータセット
                Next
            End If

            dt = Nothing

            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and this method rather than the place deeper in the call where the exception was
            ' raised.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return code or message that
            ' the Try block already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
' A GoTo out of the Try still runs the Finally block, so ds is disposed on every exit path before
' the code reaches this label.
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 検索条件指定の入金データを取得する
    ''' </summary>
    ''' <param name="PO_DataList"> (OUT)      入金データ取得情報</param>
    ''' <param name="PO_ErrMsg">   (OUT)      エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">(IN)(省略可) データヘッダのみ取得(ボディは取得しない)</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypNykHd),
                               ByRef PO_ErrMsg As String,
                               Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        Dim rtn As Integer = -255
        Dim ds As DataSet = Nothing
        Dim SqlTxt As String
        Dim intCnt As Integer
        ' Accumulator for the slip currently being grouped. Each SetToStructHd call reinitializes
        ' it, which gives it a new Bd list, so the copy already added to PO_DataList keeps its own
        ' bodies.
        Dim dtData As gtypNykHd = Nothing

        Try
            PO_ErrMsg = ""

            ' A Nothing list is reported as an error instead of being created, because the caller
            ' owns the list; an existing list is cleared first, so a no-match or failed query
            ' leaves it empty.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入金データを設定するリストがNothingです"
                GoTo PROC_EXIT
            Else
                PO_DataList.Clear()
            End If

            ' Uses m_Joken exactly as the caller left it; unlike GetOneDenpyo this method does not
            ' alter the conditions.
            SqlTxt = MakeSqlRead(PI_GetHdOnly)

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(SqlTxt, ds, "")
            Select Case ret
                Case Com01Def.Com01Err.Ok               '成功

                ' No match returns 15 with an empty list. DeleteOneDenpyo relies on this code
                ' being non-negative to treat a parent without child slips as normal.
                Case Com01Def.Com01Err.Inv              '対象なし
                    rtn = 15
                    GoTo PROC_EXIT

                Case Else
                    PO_ErrMsg = "入金データの読み込みに失敗しました。"
                    GoTo PROC_EXIT
            End Select

            Dim dt As DataTable = ds.Tables(0)

            '表示対象の入金データの内容を構造体にセット

            Dim dr As DataRow = dt.Rows(0)
            ' Seeds the first group from row 0. The loop below starts at row 0 again; that row's
            ' DATA_NO equals the seed, so no new group opens and its body is still added.
            SetToStructHd(dr, dtData)        'データNo.１のデータ

            ' Groups consecutive rows by DATA_NO and depends on the ORDER BY keeping one slip's
            ' rows adjacent. With rows DATA_NO 5, 5, 7: rows 0 and 1 add bodies to slip 5; row 2
            ' differs, so slip 5 with two bodies is added and slip 7 starts with one body; the Add
            ' after the loop appends slip 7. A custom OrderBy that separates rows of one DATA_NO
            ' yields several list entries for it.
            For intCnt = 0 To dt.Rows.Count - 1
                If CInt(dt.Rows(intCnt)("DATA_NO")) <> dtData.DATA_NO Then
                    ' gtypNykHd is a structure, so Add stores a copy; the SetToStructHd call that
                    ' follows resets only the local variable and gives it a new body list.
                    PO_DataList.Add(dtData)
                    dr = dt.Rows(intCnt)
                    SetToStructHd(dr, dtData)
                End If

                ' In header-only mode every DATA_NO has a single row, so each row becomes its own
                ' entry with an empty Bd.
                If PI_GetHdOnly = False Then
                    '構造体のデータボディ情報にセット
                    dr = dt.Rows(intCnt)
                    SetToStructBd(dr, dtData)      '入金データボディへのデータセット
                End If

            Next
            ' The last group is never closed inside the loop, so it is added here; with a single
            ' slip in the result this is the only Add.
            PO_DataList.Add(dtData)        '最後のデータ

            dt = Nothing

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">(IN)      対象文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    ''' <remarks></remarks>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so the quotes the caller wraps around the result still
        ' form a valid empty literal.
        If PI_Value Is Nothing Then
            Return ""
        End If
        ' Doubling each single quote is how a quote is written inside a T-SQL string literal: ab'c
        ' becomes ab''c, which the database reads back as ab'c.
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 入金データを読み込むSQL文の作成
    ''' </summary>
    ''' <param name="PI_GetHdOnly">(IN)(省略可) データヘッダのみ取得(ボディは取得しない)</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        ' Builds one SELECT whose column list and joins depend on PI_GetHdOnly and whose WHERE and
        ' ORDER BY come from m_Joken; every branch must keep the trailing commas and AND keywords
        ' balanced for the text to parse.
        Dim W_Sql As New System.Text.StringBuilder
        W_Sql.Length = 0

        W_Sql.AppendLine("SELECT ")
        W_Sql.AppendLine(" NH.KAISYA_CD, ")
        W_Sql.AppendLine(" NH.DATA_NO, ")
        W_Sql.AppendLine(" NH.SETL_YMD, ")
        W_Sql.AppendLine(" NH.MON_SIMYMD, ")
        W_Sql.AppendLine(" NH.DEN_YMD, ")
        W_Sql.AppendLine(" NH.DEN_NO, ")
        W_Sql.AppendLine(" NH.FURI_OYA_DATA_NO, ")
        W_Sql.AppendLine(" NH.SEQSK_CD, ")
        W_Sql.AppendLine(" NH.TOKSK_CD, ")
        W_Sql.AppendLine(" NH.TAN_CD, ")
        W_Sql.AppendLine(" NH.BUKA_CD, ")
        W_Sql.AppendLine(" NH.JIGYOU_CD, ")
        W_Sql.AppendLine(" NH.SIME_YMD, ")
        W_Sql.AppendLine(" NH.NYUDEN_SYU_FL, ")
        W_Sql.AppendLine(" NH.SIME_TYPE, ")
        W_Sql.AppendLine(" NH.TEKI_CD, ")
        W_Sql.AppendLine(" NH.TEKI_NM, ")
        W_Sql.AppendLine(" NH.CHECK_FL, ")
        W_Sql.AppendLine(" NH.DENH_FL, ")
        W_Sql.AppendLine(" NH.TENSO_FL, ")
        W_Sql.AppendLine(" NH.IMPORT_FL, ")
        W_Sql.AppendLine(" NH.TOTAL_KIN, ")
        W_Sql.AppendLine(" NH.TRK_YMD, ")
        W_Sql.AppendLine(" NH.MNT_YMD, ")
        W_Sql.AppendLine(" NH.CHG_YMD, ")
        W_Sql.AppendLine(" NH.INPMAN, ")
        W_Sql.AppendLine(" NH.CNTER, ")
        ' Body columns are added only when bodies are read. SetToStructBd reads exactly these
        ' names, including the Bd_ aliases that keep the body audit columns apart from the
        ' header's TRK_YMD, MNT_YMD, CHG_YMD, INPMAN and CNTER in the same row.
        If PI_GetHdOnly = False Then
            W_Sql.AppendLine(" NB.MEI_SEQ, ")
            W_Sql.AppendLine(" NB.LINE_NO, ")
            W_Sql.AppendLine(" NB.DENKU_CD, ")
            W_Sql.AppendLine(" NB.KIN, ")
            W_Sql.AppendLine(" NB.ZEIOFF, ")
            W_Sql.AppendLine(" NB.ZEI, ")
            W_Sql.AppendLine(" NB.KAZEI_CD, ")
            W_Sql.AppendLine(" NB.ZEIRIT, ")
            W_Sql.AppendLine(" NB.TEG_NO, ")
            W_Sql.AppendLine(" NB.FUR_YMD, ")
            W_Sql.AppendLine(" NB.TEG_YMD, ")
            W_Sql.AppendLine(" NB.KOZA_CD, ")
            W_Sql.AppendLine(" NB.BIKOU, ")
            W_Sql.AppendLine(" NB.SIRSK_CD, ")
            W_Sql.AppendLine(" NB.CHECK_MK, ")
            W_Sql.AppendLine(" NB.TRK_YMD AS Bd_TRK_YMD, ")
            W_Sql.AppendLine(" NB.MNT_YMD AS Bd_MNT_YMD, ")
            W_Sql.AppendLine(" NB.CHG_YMD AS Bd_CHG_YMD, ")
            W_Sql.AppendLine(" NB.INPMAN AS Bd_INPMAN, ")
            W_Sql.AppendLine(" NB.CNTER AS Bd_CNTER, ")
            ' ISNULL defaults keep the LEFT JOIN lookups from returning DBNull, which the CStr and
            ' CInt conversions in SetToStructBd cannot convert; a missing code in a master
            ' therefore reads as an empty name or 0.
            W_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            W_Sql.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            W_Sql.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
            W_Sql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        End If
        ' The customer master is joined on the header's SEQSK_CD, so these SEQSK_* names come from
        ' the billing customer's row even though the source columns are named TOKSK_*.
        W_Sql.AppendLine(" ISNULL(TK.TOKSK_NM1, '') AS SEQSK_NM1, ")
        W_Sql.AppendLine(" ISNULL(TK.TOKSK_NM2, '') AS SEQSK_NM2, ")
        W_Sql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS SEQSK_RM, ")
        W_Sql.AppendLine(" ISNULL(TK.NYUKIN_GRP_KBN, '') AS NYUKIN_GRP_KBN, ")
        ' -1 when no master row matches. The value reaches Lock_M32_TOKSK as PI_OldCnter, where -1
        ' means no counter comparison is made.
        W_Sql.AppendLine(" ISNULL(TK.CNTER, -1) AS M32S_CNTER, ")
        W_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        W_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' The last select item carries no trailing comma; a column appended after it must move the
        ' comma to this line.
        W_Sql.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")
        W_Sql.AppendLine("FROM ")
        W_Sql.AppendLine(" D71_NYUKN_HD AS NH ")
        If PI_GetHdOnly = False Then
            '明細データ
            W_Sql.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
            ' Inner join: when bodies are requested, a header without any D72 rows is absent from
            ' the result altogether.
            W_Sql.AppendLine("   NB.DATA_NO = NH.DATA_NO AND ")
            ' Each joined table is restricted to the company in gstrKaiCd, the same value that
            ' closes the WHERE clause below.
            W_Sql.AppendLine("   NB.KAISYA_CD = '" & gstrKaiCd & "'")
            '伝区マスタ
            W_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            W_Sql.AppendLine("   DK.DENKU_CD = NB.DENKU_CD AND ")
            W_Sql.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "'")
            '口座マスタ
            W_Sql.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            W_Sql.AppendLine("   KZ.KOZA_CD = NB.KOZA_CD AND ")
            W_Sql.AppendLine("   KZ.KAISYA_CD = '" & gstrKaiCd & "'")
            '仕入先マスタ
            W_Sql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            W_Sql.AppendLine("   SR.SIRSK_CD = NB.SIRSK_CD AND ")
            W_Sql.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "'")
        End If
        '得意先マスタ
        W_Sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        ' Join key is the header's SEQSK_CD, the billing customer, not its TOKSK_CD.
        W_Sql.AppendLine("   TK.TOKSK_CD = NH.SEQSK_CD AND ")
        W_Sql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "'")
        '担当者マスタ
        W_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        W_Sql.AppendLine("   TN.TAN_CD = NH.TAN_CD AND ")
        W_Sql.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "'")
        '事業所マスタ
        W_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        W_Sql.AppendLine("   JG.JIGYOU_CD = NH.JIGYOU_CD AND ")
        W_Sql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")
        '担当者マスタ(入力者の名称を取得)
        W_Sql.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        ' M29_TANTO is joined twice under different aliases, TN on TAN_CD and M29_INP on INPMAN,
        ' so the person in charge and the person who entered the slip both get a name from one
        ' query.
        W_Sql.AppendLine("   M29_INP.TAN_CD = NH.INPMAN AND ")
        W_Sql.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Each optional condition below ends in AND and the unconditional company condition closes
        ' the chain, so the WHERE clause stays valid even when no filter is set.
        W_Sql.AppendLine("WHERE ")

        With m_Joken
            ' Zero means no bound. Setting both bounds to one number selects a single slip, which
            ' is how GetOneDenpyo reads by key.
            If .DataNo_Fr <> 0 Then
                'データ番号自
                W_Sql.AppendLine(" NH.DATA_NO >= " & .DataNo_Fr & " AND ")
            End If
            If .DataNo_To <> 0 Then
                'データ番号至
                W_Sql.AppendLine(" NH.DATA_NO <= " & .DataNo_To & " AND ")
            End If
            ' Numeric input is converted with CInt and compared as a number, so 00012 matches
            ' DEN_NO 12; any other text is escaped and compared as a quoted string.
            If .DenNo_Fr <> "" Then
                '伝票番号(自)
                If IsNumeric(.DenNo_Fr) = True Then
                    W_Sql.AppendLine(" NH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    W_Sql.AppendLine(" NH.DEN_NO >= '" & SqlEsc(.DenNo_Fr) & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                '伝票番号(至)
                If IsNumeric(.DenNo_To) = True Then
                    W_Sql.AppendLine(" NH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    W_Sql.AppendLine(" NH.DEN_NO <= '" & SqlEsc(.DenNo_To) & "' AND ")
                End If
            End If
            ' Selects slips whose FURI_OYA_DATA_NO equals a given parent DATA_NO; DeleteOneDenpyo
            ' sets only this filter to find child slips.
            If .FuriOyaDataNo <> 0 Then
                '振込親データ番号
                W_Sql.AppendLine(" NH.FURI_OYA_DATA_NO = " & .FuriOyaDataNo & " AND ")
            End If
            ' This customer filter tests the header's TOKSK_CD, not the SEQSK_CD used for the
            ' master join.
            If .TokskCd <> "" Then
                '得意先コード
                W_Sql.AppendLine(" NH.TOKSK_CD = '" & SqlEsc(.TokskCd) & "' AND ")
            End If
            If .TanCd <> "" Then
                '担当コード
                W_Sql.AppendLine(" NH.TAN_CD = '" & SqlEsc(.TanCd) & "' AND ")
            End If
            ' Dates are compared as strings, so both bounds must be written in the same
            ' fixed-width format as DEN_YMD for string order to match calendar order.
            If .DenYmd_Fr <> "" Then
                '伝票日付(自)
                W_Sql.AppendLine(" NH.DEN_YMD >= '" & SqlEsc(.DenYmd_Fr) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                '伝票日付(至)
                W_Sql.AppendLine(" NH.DEN_YMD <= '" & SqlEsc(.DenYmd_To) & "' AND ")
            End If
            If .Inpman <> "" Then
                '入力者
                W_Sql.AppendLine(" NH.INPMAN = '" & SqlEsc(.Inpman) & "' AND ")
            End If
            ' Numeric input is written with the invariant culture, so the decimal separator is
            ' always a period whatever the regional settings; 1234.5 is sent as 1234.5 and matches
            ' TOTAL_KIN exactly. Non-numeric text is compared as a quoted string.
            If .TotalKin <> "" Then
                '合計金額
                If IsNumeric(.TotalKin) = True Then
                    W_Sql.AppendLine(" NH.TOTAL_KIN = " & CDec(.TotalKin).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND ")
                Else
                    W_Sql.AppendLine(" NH.TOTAL_KIN = '" & SqlEsc(.TotalKin) & "' AND ")
                End If
            End If
        End With

        ' The company condition is always present and has no trailing AND, so it ends the WHERE
        ' clause in every case.
        W_Sql.AppendLine(" NH.KAISYA_CD = '" & gstrKaiCd & "' ")
        W_Sql.AppendLine("ORDER BY ")

        With m_Joken
            ' Default order is DATA_NO and then LINE_NO, which keeps one slip's rows together for
            ' GetDenpyoLst's grouping and puts bodies in line order; LINE_NO is added only when NB
            ' is joined, because the alias exists only then.
            If .OrderBy = "" Then
                W_Sql.AppendLine(" NH.DATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    W_Sql.AppendLine(" , NB.LINE_NO ASC ")
                End If
            Else
                ' Pattern for one sort item: an identifier, optionally in brackets, optionally
                ' prefixed by a table alias, optionally followed by ASC or DESC. NH.DEN_NO DESC
                ' and [LINE_NO] both match; anything with parentheses, quotes or semicolons does
                ' not.
                Dim W_Col As String = "\[?[A-Za-z_][A-Za-z0-9_]*\]?(\.\[?[A-Za-z_][A-Za-z0-9_]*\]?)?(\s+(ASC|DESC))?"
                ' The whole string must be a comma-separated list of such items, checked
                ' case-insensitively, because it is appended to the SQL verbatim; a mismatch
                ' throws, and the reading methods catch it and return -255 with this message.
                If Not System.Text.RegularExpressions.Regex.IsMatch(.OrderBy, "^\s*" & W_Col & "(\s*,\s*" & W_Col & ")*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    Throw New ArgumentException("並べ替え条件が不正です。(" & .OrderBy & ")")
                End If
                ' A custom order replaces the default entirely, including the LINE_NO ordering of
                ' body rows.
                W_Sql.AppendLine(" " & .OrderBy & " ")
            End If
        End With


        Return W_Sql.ToString
    End Function

    ''' <summary>
    ''' 入金データヘッダ情報を構造体にセット
    ''' </summary>
    ''' <param name="PI_dr">  (IN)      入金データヘッダテーブルレコード</param>
    ''' <param name="PO_Struct"> (OUT)      入金データ取得情報格納構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As gtypNykHd)

        ' Resets first so that Bd is a new empty list and Max_MEI_SEQ is 0 before bodies are
        ' added; GetDenpyoLst relies on this to detach each new slip from the one it just stored.
        PO_Struct.Initialize()

        ' Header columns are selected without ISNULL, so a NULL in any of them makes CStr, CInt or
        ' CDate throw and the calling read fails with -255.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim              '会社コード
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))                      'データ番号
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim                '受渡日(精算日)
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim            '月締年月度
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim                  '伝票日付
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))                        '伝票番号
        PO_Struct.FURI_OYA_DATA_NO = CInt(PI_dr("FURI_OYA_DATA_NO"))    '振込親データNo
        PO_Struct.SEQSK_CD = CStr(PI_dr("SEQSK_CD")).Trim                '請求先コード
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim                '得意先コード
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim                    '担当者コード
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim                  '部課コード
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim              '事業所コード
        PO_Struct.SIME_YMD = CStr(PI_dr("SIME_YMD")).Trim                '請求締年月日
        PO_Struct.SIME_TYPE = CInt(PI_dr("SIME_TYPE"))                  '締処理区分(0:末,1:Ｘ,2:都度,3:繰越専用)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim                  '摘要コード
        PO_Struct.TEKI_NM = CStr(PI_dr("TEKI_NM")).Trim                  '摘要名
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))                    'チェックフラグ(Boolean)
        PO_Struct.DENH_FL = CInt(PI_dr("DENH_FL"))                      '伝票発行フラグ(Boolean)
        PO_Struct.TENSO_FL = CInt(PI_dr("TENSO_FL"))                    '転送フラグ(0:未処理,1:移送済)
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))                  'インポートフラグ（0:未処理 1:処理済)
        PO_Struct.TOTAL_KIN = CDec(PI_dr("TOTAL_KIN"))                  '合計金額
        ' Audit timestamps are reformatted with invariant format info, so the text uses literal /
        ' and : separators and the same digits on every regional setting.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)                    '登録年月日
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)                    '更新年月日
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)                    '変更年月日
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim                    '入力者
        ' Lock_D71_NYUKN_HD later compares this value with the stored one; because
        ' Update_D71_NYUKN_HD increments the stored CNTER, a struct read before someone else's
        ' update is refused with -100.
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))                          'カウンター

        ' Master counter captured at read time for the optimistic check in Lock_M32_TOKSK; -1 here
        ' means no master row was found.
        PO_Struct.M32S_CNTER = CInt(PI_dr("M32S_CNTER"))                '得意先マスタのカウンター

        PO_Struct.SEQSK_NM1 = CStr(PI_dr("SEQSK_NM1")).Trim              '請求先名1
        PO_Struct.SEQSK_NM2 = CStr(PI_dr("SEQSK_NM2")).Trim              '請求先名2
        PO_Struct.SEQSK_RM = CStr(PI_dr("SEQSK_RM")).Trim                '請求先略名
        PO_Struct.NYUKIN_GRP_KBN = CStr(PI_dr("NYUKIN_GRP_KBN")).Trim    '入金別集計グループ区分
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim                    '担当者略名
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim              '事業所略名
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim              '入力者の名称

    End Sub

    ''' <summary>
    ''' 入金データ明細情報を構造体にセット
    ''' </summary>
    ''' <param name="PI_dr">  (IN)      入金データテーブルレコード</param>
    ''' <param name="PO_Struct"> (OUT)      入金データ取得情報格納構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow,
                              ByRef PO_Struct As gtypNykHd)

        ' Each call builds one body entry and appends it to the header passed ByRef, so the header
        ' must already hold a list, which SetToStructHd guarantees.
        Dim W_Struct As gtypNykBd = Nothing
        W_Struct.Initialize()

        ' Body columns are read without ISNULL protection; only the lookup names further down were
        ' defaulted in the SQL.
        W_Struct.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))                  '明細SEQ
        W_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))                  '行番号
        W_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim            '伝区コード
        W_Struct.KIN = CDec(PI_dr("KIN"))                          '金額
        W_Struct.ZEIOFF = CDec(PI_dr("ZEIOFF"))                    '外税
        W_Struct.ZEI = CDec(PI_dr("ZEI"))                          '内税
        W_Struct.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim            '課税コード
        W_Struct.ZEIRIT = CInt(PI_dr("ZEIRIT"))                    '税率
        W_Struct.TEG_NO = CStr(PI_dr("TEG_NO")).Trim                '手形番号
        W_Struct.FUR_YMD = CStr(PI_dr("FUR_YMD")).Trim              '振込日
        W_Struct.TEG_YMD = CStr(PI_dr("TEG_YMD")).Trim              '手形期日
        W_Struct.KOZA_CD = CStr(PI_dr("KOZA_CD")).Trim              '口座コード
        W_Struct.BIKOU = CStr(PI_dr("BIKOU")).Trim                  '備考
        W_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim            '仕入先コード
        W_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        ' The Bd_ aliases are read here because the unaliased names in the same row belong to the
        ' header.
        W_Struct.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)             '登録年月日
        W_Struct.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)             '更新年月日
        W_Struct.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)             '変更年月日
        W_Struct.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim             '入力者
        W_Struct.CNTER = CInt(PI_dr("Bd_CNTER"))                   'カウンター
        W_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim            '伝区マスタ.伝区略名
        W_Struct.KOZA_NM = CStr(PI_dr("KOZA_NM")).Trim              '口座マスタ.口座名
        W_Struct.KOZA_SYU = CInt(PI_dr("KOZA_SYU"))                '口座マスタ.口座種類
        W_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim            '仕入先マスタ.仕入先略名

        ' Keeps the highest MEI_SEQ seen; bodies with MEI_SEQ 3, 1, 7 leave 7, whatever order
        ' their LINE_NO values put them in.
        If PO_Struct.Max_MEI_SEQ < W_Struct.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = W_Struct.MEI_SEQ
        End If

        ' Adds to the list object the header holds, so every copy of the header that shares that
        ' list sees the new body.
        PO_Struct.Bd.Add(W_Struct)

    End Sub
#End Region


#Region "入金データ追加処理"
    ''' <summary>
    ''' 入金情報リスト書込み処理
    ''' </summary>
    ''' <param name="PI_HdList">(IN)      入金データヘッド情報リスト</param>
    ''' <param name="PI_MntYmd">(IN)      更新年月日</param>
    ''' <param name="PI_CanCommit">(IN)      このファンクション内でトランザクションの開始・コミットを行う</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg"> 警告メッセージ（採番範囲の上限接近）</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypNykHd),
                                  ByVal PI_MntYmd As String,
                                  ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String,
                               ByRef PO_SaiWrnMsg As String) As Integer

        ' -255 default. The Add branch leaves without copying InsertOneDenpyo's code, so every
        ' insert failure, including a lock result of -100 or -150, reaches the caller as -255.
        Dim rtn As Integer = -255
        Dim RetInt As Integer
        ' True only while a transaction opened here is still uncommitted; the Finally block rolls
        ' back exactly when it is still set.
        Dim myTrn As Boolean = False            'トランザクション中処理用

        Try
            PO_ErrMsg = ""

            ' Nothing and an empty list both count as success with no database work and no
            ' transaction.
            If PI_HdList Is Nothing Then
                rtn = 0
                GoTo PROC_EXIT
            ElseIf PI_HdList.Count = 0 Then
                rtn = 0
                GoTo PROC_EXIT
            End If

            ' With PI_CanCommit True the whole list commits or rolls back as one unit; with False
            ' every write joins whatever transaction the caller holds on m_Com01.
            If PI_CanCommit Then
                'トランザクションの開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                myTrn = True
            End If

            ' Slips are processed in list order and the first failure stops the loop; items marked
            ' Skip are passed over without any database work.
            For cnt As Integer = 0 To PI_HdList.Count - 1
                Select Case PI_HdList(cnt).KousinSiji
                    ' InsertOneDenpyo is called with False so it joins this method's transaction.
                    ' It clears PO_SaiWrnMsg on entry, so after the loop the warning reflects only
                    ' the last inserted slip.
                    Case enmKouSiji.Add
                        '追加処理
                        RetInt = InsertOneDenpyo(PI_HdList(cnt), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)
                        If RetInt <> 0 Then
                            GoTo PROC_EXIT
                        End If
                    Case enmKouSiji.Upd
                        ' False keeps the update inside this method's transaction; a failure
                        ' leaves the slips already written to the rollback below.
                        RetInt = UpdateOneDenpyo(PI_HdList(cnt), PI_MntYmd, False, PO_ErrMsg)
                        ' -150 and -100 come from the lock checks and pass through unchanged so
                        ' the caller can tell deletion or change by another session apart; every
                        ' other code, including the -200 billing-confirmed result, becomes -255.
                        Select Case RetInt
                            Case 0
                                '成功      
                            Case -150, -100
                                '入力中
                                rtn = RetInt
                                GoTo PROC_EXIT
                            Case Else
                                rtn = -255
                                GoTo PROC_EXIT
                        End Select
                    Case enmKouSiji.Del
                        ' Deleting a slip also deletes, in the same transaction, every slip whose
                        ' FURI_OYA_DATA_NO points to it.
                        RetInt = DeleteOneDenpyo(PI_HdList(cnt), PI_MntYmd, False, PO_ErrMsg)
                        Select Case RetInt
                            Case 0
                                '成功      
                            Case -150, -100
                                '入力中
                                rtn = RetInt
                                GoTo PROC_EXIT
                            Case Else
                                rtn = -255
                                GoTo PROC_EXIT
                        End Select
                End Select

            Next

            ' Reached only after every item succeeded; clearing myTrn keeps the Finally block from
            ' rolling back the committed work.
            If PI_CanCommit Then
                'コミット
                m_Com01.Commit()
                myTrn = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' Runs on every exit, including the GoTo jumps out of the Try, so any failure after
            ' BeginTrans undoes every slip written so far in this call.
            If PI_CanCommit Then
                If myTrn Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入金データ追加処理
    ''' </summary>
    ''' <param name="PI_HdStruct">(IN)      入金データ情報</param>
    ''' <param name="PI_MntYmd">(IN)      更新年月日</param>
    ''' <param name="PI_CanCommit">(IN)      このファンクション内でトランザクションの開始・コミットを行う</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypNykHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer

        ' -255 default; only the lock results -100 and -150 and final success change it, so date,
        ' numbering, master, SQL and history failures all return -255.
        Dim rtn As Integer = -255
        Dim RetInt As Integer
        Dim myTrn As Boolean = False        'トランザクション中処理用
        ' Filled by FK01_GetSaiban with the new DATA_NO and DEN_NO, the numbering method that
        ' decides whether DEN_NO is used, and the range bounds read by the warning at the end.
        Dim WW_Saiban As typSaiban      'データNoの採番情報



        Try
            PO_ErrMsg = ""                              'エラーメッセージ初期化
            ' Cleared on entry; the warning is set only after the commit step, so it appears only
            ' for a slip that was saved.
            PO_SaiWrnMsg = "" '採番範囲接近メッセージ初期化

            ' An empty configured minimum disables this check. The values are compared as strings,
            ' so the configured bound and DEN_YMD must share one fixed-width format. The check
            ' runs before any transaction, so a rejected date leaves the database untouched and
            ' returns -255.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "入金日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            ' Same rule for the upper bound; a DEN_YMD equal to either bound is accepted, because
            ' only strictly smaller or strictly larger values are refused.
            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "入金日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            If PI_CanCommit Then
                'トランザクションの開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                myTrn = True
            End If

            '採番情報の取得
            RetInt = FK01_GetSaiban(True, "6", PI_HdStruct.DEN_YMD, WW_Saiban.SAIBANHOU, WW_Saiban.DATA_NO,
                                    WW_Saiban.DEN_NO, PO_ErrMsg, WW_Saiban.MIN_NO, WW_Saiban.MAX_NO)
            ' Numbering uses the slip's DEN_YMD and the literal category "6", the same value the
            ' summary deletes use as DEN_BNR_CD; a numbering failure ends the call here with -255
            ' and the message from FK01_GetSaiban.
            If RetInt <> 0 Then GoTo PROC_EXIT

            ' The numbered DATA_NO is written into the caller's struct through ByRef, so after
            ' success the caller holds the key that was inserted.
            PI_HdStruct.DATA_NO = WW_Saiban.DATA_NO     'データ番号
            '採番方法が入力以外の場合、伝票番号も採番する
            If WW_Saiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = WW_Saiban.DEN_NO
            End If

            '請求先マスタのロック
            RetInt = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.SIME_TYPE, PO_ErrMsg,
                                    PI_HdStruct.M32S_CNTER)
            ' Locks the billing customer's master row, passing SEQSK_CD as the customer key, and
            ' compares its counter with M32S_CNTER. A -200 billing-confirmed result falls into
            ' Case Else and returns -255 with its message.
            Select Case RetInt
                Case 0
                    '成功      
                Case -150, -100
                    '入力中
                    rtn = RetInt
                    GoTo PROC_EXIT
                Case Else
                    GoTo PROC_EXIT
            End Select

            ' Slips of closing type Tudo skip the master flag update; every other type marks the
            ' billing customer's row whose SEIQ_SIM_YMD equals this slip's SIME_YMD.
            If PI_HdStruct.SIME_TYPE <> genmSimeType.Tudo Then
                'マスタ更新処理
                RetInt = Update_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)

                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '入金データヘッダの追加処理
            RetInt = Insert_D71_NYUKN_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header must exist before the bodies and the summary inserts, which read it back
            ' with INSERT ... SELECT joined on DATA_NO.
            If RetInt <> 0 Then
                GoTo PROC_EXIT
            End If


            ' Only bodies marked Add are written for a new slip; lines marked Skip, Upd or Del are
            ' ignored here, even though the header's TOTAL_KIN and LINE_CNT were computed by a
            ' different rule in Insert_D71_NYUKN_HD.
            For cnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd(cnt).KousinSiji
                    Case enmKouSiji.Add
                        ' Each line is keyed by the header's company and the DATA_NO just
                        ' numbered, not by any value inside the body struct.
                        RetInt = Insert_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD,
                                                     PI_HdStruct.DATA_NO,
                                                     PI_HdStruct.Bd(cnt),
                                                     PI_MntYmd,
                                                     PO_ErrMsg)
                        If RetInt <> 0 Then
                            GoTo PROC_EXIT
                        End If
                End Select

            Next


            '得意先売上入金累計の追加
            RetInt = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' The receivable summary aggregates the D72 rows now stored, not the struct, so it has
            ' to follow the body loop.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '得意先請求累計の追加
            If PI_HdStruct.SIME_TYPE = genmSimeType.Tuki Then
                ' Only the Tuki closing type gets billing-summary rows; slips of other types have
                ' none in R12_SEIQ.
                RetInt = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '履歴処理が「使用する」の場合、履歴処理を行う
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '入金データヘッダ履歴ファイル
                RetInt = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                ' History copies the rows just written from the live tables, so it must follow the
                ' header and body inserts; a failure here still rolls back the whole slip when
                ' this method owns the transaction.
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
                '入金データボディ履歴ファイル(まとめて)
                RetInt = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            ' Clearing myTrn right after Commit keeps the Finally block from rolling back the
            ' saved slip.
            If PI_CanCommit Then
                'コミット
                m_Com01.Commit()
                myTrn = False
            End If

            ' MAX_NO 0 means no upper bound came back from numbering, and no warning is produced.
            If WW_Saiban.MAX_NO <> 0 Then
                ' The threshold is 5 * 10000 * 1000 = 50,000,000 remaining numbers. Example:
                ' MAX_NO 99,999,999 and a new DATA_NO of 60,000,000 leave 39,999,999, which is
                ' below the threshold, so the warning reports 39,999,999 numbers left.
                If WW_Saiban.MAX_NO - WW_Saiban.DATA_NO < 5 * 10000 * 1000 Then
                    '今回の採番で、採番範囲の上限に近づいている
                    PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & vbCrLf &
                                    "伝票分類＝入金のデータNoが、" & vbCrLf &
                                    "あと " & Format(WW_Saiban.MAX_NO - WW_Saiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf &
                                    vbCrLf & "システム担当者に連絡して下さい。"
                End If
            End If

            rtn = 0

        Catch ex As Exception
            ' Exceptions from date formatting, numbering or SQL building all end here with -255;
            ' the Finally block then undoes the transaction if this method opened it.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If myTrn Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region
#Region "入金データ更新処理"

    ''' <summary>
    ''' 入金データ更新処理
    ''' </summary>
    ''' <param name="PI_HdStruct">(IN)      入金データヘッダ情報</param>
    ''' <param name="PI_MntYmd">  (IN)      更新年月日</param>
    ''' <param name="PI_CanCommit">(IN)      このファンクション内でトランザクションの開始・コミットを行う</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypNykHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        ' -255 default; only the two lock steps can return -100 or -150, and every later failure
        ' keeps -255.
        Dim rtn As Integer = -255
        Dim RetInt As Integer
        Dim myTrn As Boolean = False        'トランザクション中処理用

        Try
            PO_ErrMsg = ""                              'エラーメッセージ初期化

            ' Same date window as InsertOneDenpyo, applied to the edited DEN_YMD before any
            ' transaction, so a rejection changes nothing in the database.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "入金日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "入金日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            If PI_CanCommit Then
                'トランザクションの開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                myTrn = True
            End If

            '請求先マスタのロック
            RetInt = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.SIME_TYPE, PO_ErrMsg,
                                    PI_HdStruct.M32S_CNTER)
            ' Insert, update and delete all take the master lock before the header lock, so
            ' concurrent writers request the two locks in the same order. A stale M32S_CNTER gives
            ' -100, a vanished master -150, and a confirmed billing period -255 via Case Else.
            Select Case RetInt
                Case 0
                    '成功      
                Case -150, -100
                    '入力中
                    rtn = RetInt
                    GoTo PROC_EXIT
                Case Else
                    GoTo PROC_EXIT
            End Select

            ' The master flag is raised again on every edit of a non-Tudo slip, using the SIME_YMD
            ' now in the struct.
            If PI_HdStruct.SIME_TYPE <> genmSimeType.Tudo Then
                'マスタ更新処理
                RetInt = Update_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)

                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '入金データヘッダのロック
            RetInt = Lock_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' Refuses the edit with -100 when the header's CNTER no longer equals the value read
            ' with the slip, or -150 when the header has been deleted.
            Select Case RetInt
                Case 0
                    '成功      
                Case -150, -100
                    '入力中
                    rtn = RetInt
                    GoTo PROC_EXIT
                Case Else
                    GoTo PROC_EXIT
            End Select

            '入金データヘッダの更新処理
            RetInt = Update_D71_NYUKN_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header's TOTAL_KIN and LINE_CNT are recomputed from the struct's bodies, and its
            ' CNTER is incremented in the database.
            If RetInt <> 0 Then
                GoTo PROC_EXIT
            End If

            '得意先売上入金累計の削除
            RetInt = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Summary rows of this slip are removed before the body changes and rebuilt after
            ' them, because the rebuild aggregates the bodies as stored at that moment.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '得意先請求累計の削除
            RetInt = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' R12 rows are deleted whatever the closing type and reinserted below only for Tuki,
            ' so a slip changed away from Tuki ends with no billing-summary rows.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            ' Each body's KousinSiji picks insert, update by MEI_SEQ, or delete by MEI_SEQ; lines
            ' left at Skip keep their stored values.
            For cnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd(cnt).KousinSiji
                    Case enmKouSiji.Add
                        ' New lines need a MEI_SEQ not used by this slip; a duplicate is reported
                        ' as a primary-key conflict and fails the whole edit.
                        RetInt = Insert_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD,
                                                     PI_HdStruct.DATA_NO,
                                                     PI_HdStruct.Bd(cnt),
                                                     PI_MntYmd,
                                                     PO_ErrMsg)
                        If RetInt <> 0 Then
                            GoTo PROC_EXIT
                        End If
                    Case enmKouSiji.Upd
                        ' An update that touches no row, because another session removed the line,
                        ' fails with -255 and ends the edit.
                        RetInt = Update_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD,
                                                     PI_HdStruct.DATA_NO,
                                                     PI_HdStruct.Bd(cnt),
                                                     PI_MntYmd,
                                                     PO_ErrMsg)
                        If RetInt <> 0 Then
                            GoTo PROC_EXIT
                        End If
                    Case enmKouSiji.Del
                        ' Passing MEI_SEQ deletes just that line; without the argument
                        ' Delete_D72_NYUKN_BD would remove every body of the slip.
                        RetInt = Delete_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD,
                                                     PI_HdStruct.DATA_NO,
                                                     PO_ErrMsg,
                                                     PI_HdStruct.Bd(cnt).MEI_SEQ)
                        If RetInt <> 0 Then
                            GoTo PROC_EXIT
                        End If

                End Select

            Next


            '得意先売上入金累計の追加
            RetInt = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Rebuilt from the D72 rows as they stand after the body changes above.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '得意先請求累計の追加
            If PI_HdStruct.SIME_TYPE = genmSimeType.Tuki Then
                ' Reinserted only for Tuki, matching the unconditional delete earlier in this
                ' method.
                RetInt = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '履歴処理が「使用する」の場合、履歴処理を行う
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '入金データヘッダ履歴ファイル
                RetInt = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                ' Logged after all changes with the Update marker, so the history shows the slip
                ' as it stands after this edit.
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
                '入金データボディ履歴ファイル(まとめて)
                RetInt = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            ' Clearing myTrn right after Commit stops the Finally block from undoing the edit.
            If PI_CanCommit Then
                'コミット
                m_Com01.Commit()
                myTrn = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If myTrn Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region
#Region "入金データ削除処理"
    ''' <summary>
    ''' 入金データ削除処理
    ''' </summary>
    ''' <param name="PI_HdStruct">(IN)      入金データヘッダ情報</param>
    ''' <param name="PI_MntYmd">  (IN)      更新年月日</param>
    ''' <param name="PI_CanCommit">(IN)      このファンクション内でトランザクションの開始・コミットを行う</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypNykHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        ' -255 default; only the two lock steps return -100 or -150, and child-slip failures also
        ' surface as -255.
        Dim rtn As Integer = -255
        Dim RetInt As Integer
        Dim myTrn As Boolean = False        'トランザクション中処理用

        Try
            PO_ErrMsg = ""                              'エラーメッセージ初期化

            ' The date window applies to deletion too: a slip dated outside the configured range
            ' cannot be deleted through this method.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "入金日には、入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "入金日には、入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                    GoTo PROC_EXIT
                End If
            End If

            If PI_CanCommit Then
                'トランザクションの開始
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                myTrn = True
            End If

            '請求先マスタのロック
            RetInt = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_HdStruct.SIME_TYPE, PO_ErrMsg,
                                    PI_HdStruct.M32S_CNTER)
            ' Same lock and counter check as the edit path, using the counters the caller read; a
            ' stale struct is refused with -100.
            Select Case RetInt
                Case 0
                    '成功      
                Case -150, -100
                    '入力中
                    rtn = RetInt
                    GoTo PROC_EXIT
                Case Else
                    GoTo PROC_EXIT
            End Select

            ' The billing customer's flag is raised for a deletion exactly as for an insert or
            ' edit.
            If PI_HdStruct.SIME_TYPE <> genmSimeType.Tudo Then
                'マスタ更新処理
                RetInt = Update_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.SEQSK_CD, PI_HdStruct.SIME_YMD, PI_MntYmd, PO_ErrMsg)

                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '入金データヘッダのロック
            RetInt = Lock_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The header lock is taken before any row of the slip is touched, so another session
            ' cannot change it between the history copy and the deletes.
            Select Case RetInt
                Case 0
                    '成功      
                Case -150, -100
                    '入力中
                    rtn = RetInt
                    GoTo PROC_EXIT
                Case Else
                    GoTo PROC_EXIT
            End Select

            '履歴処理が「使用する」の場合、履歴処理を行う
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '入金データヘッダ履歴ファイル
                RetInt = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                ' History is written before the deletes because it copies the rows from the live
                ' tables with INSERT ... SELECT; after the deletes there would be nothing to copy.
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
                '入金データボディ履歴ファイル(まとめて)
                RetInt = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            '入金データヘッダの削除
            RetInt = Delete_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Header and bodies are removed without a row-count check, so a slip whose bodies are
            ' already gone still deletes.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '入金データボディの削除
            RetInt = Delete_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' No MEI_SEQ argument, so the default -1 deletes every body of the slip.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '得意先売上入金累計の削除
            RetInt = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '得意先請求累計の削除
            RetInt = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '売上消込データの削除
            RetInt = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            ' Removes every allocation row pointing at this payment, through the overload that
            ' filters by NYUKN_DATA_NO alone.
            If RetInt <> 0 Then

                GoTo PROC_EXIT

            End If

            '親から分割した子の伝票も消す
            m_Joken.Initialize()                    '検索条件の初期化
            ' Reuses the shared m_Joken after Initialize, so the caller's search conditions are
            ' lost once a delete has run.
            m_Joken.FuriOyaDataNo = PI_HdStruct.DATA_NO '検索条件にデータNo.をセット

            Dim DataList As New List(Of CLS_D71_Nyk.gtypNykHd)
            ' Header-only read of the child slips; when none exist the read returns 15 with an
            ' empty list, which passes the RetInt < 0 test and leaves the loop with nothing to do.
            RetInt = GetDenpyoLst(DataList, PO_ErrMsg, True)
            ' Only a failed read (-255) stops the deletion here; 0 and 15 both continue.
            If RetInt < 0 Then
                GoTo PROC_EXIT
            End If
            For cnt As Integer = 0 To DataList.Count - 1

                ' Each child is deleted recursively with PI_CanCommit False, so grandchildren go
                ' too and everything stays in this transaction. The child structs come from a
                ' fresh read, so their CNTER and M32S_CNTER match the stored rows at that moment.
                RetInt = DeleteOneDenpyo(DataList(cnt), PI_MntYmd, False, PO_ErrMsg)


                ' Any child failure, including a child dated outside the window, aborts the
                ' parent's deletion with -255, since the child's code is not copied into rtn.
                If RetInt <> 0 Then
                    GoTo PROC_EXIT
                End If
            Next

            If PI_CanCommit Then
                'コミット
                m_Com01.Commit()
                myTrn = False
            End If

            rtn = 0

        Catch ex As Exception
            ' A recursive child call catches its own exceptions and returns -255, so this handler
            ' sees only exceptions raised at this level.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If myTrn Then
                    m_Com01.RollBack()
                    myTrn = False
                End If
            End If
        End Try
PROC_EXIT:
        Return rtn

    End Function
#End Region

#Region "ロック処理"
    ''' <summary>
    ''' 請求先マスタレコードのロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_TokskCd">  (IN)      得意先コード</param>
    ''' <param name="PI_DenSimeYmd">(IN)      ロックする伝票の請求締年月日</param>
    ''' <param name="PI_SimeType">(IN)      締処理区分</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <returns>  -150:  ロック中レコード削除された</returns>
    ''' <returns>  -100:  ロック中レコード他端末更新</returns>
    ''' <returns>  -200:  請求確定済み</returns>
    ''' <remarks></remarks>
    Public Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String,
                                   ByVal PI_TokskCd As String,
                                   ByVal PI_DenSimeYmd As String,
                                   ByVal PI_SimeType As genmSimeType,
                                   ByRef PO_ErrMsg As String,
                                   Optional PI_OldCnter As Integer = -1) As Integer

        ' -255 default; the branches set -100, -150 or -200 explicitly, and a lock conflict or
        ' other read failure keeps -255.
        Dim rtn As Integer = -255
        Dim ds As DataSet = Nothing
        Dim SqlTxt As String

        Try
            PO_ErrMsg = ""

            SqlTxt = ""
            ' WITH (UPDLOCK) is a SQL Server hint that holds an update lock on the row until the
            ' enclosing transaction ends, so the lock protects the following writes only when a
            ' transaction is open; a locking conflict reported by m_Com01 is handled by the
            ' LockErr branch.
            SqlTxt = SqlTxt & "SELECT CNTER, TOKSK_RM, SEIQ_KAKUTEI_YMD FROM M32_TOKSK WITH (UPDLOCK) "
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " TOKSK_CD = '" & SqlEsc(PI_TokskCd) & "' AND "
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(SqlTxt, ds, "")
            Select Case ret
                Case Com01Def.Com01Err.Ok               '成功
                    ' -1, the default and also the value an unmatched master join yields, skips
                    ' the comparison; any other value must equal the stored CNTER.
                    If PI_OldCnter <> -1 Then
                        ' Example: a stored CNTER of 5 against a remembered 4 returns -100 with
                        ' the message below.
                        If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            '読み込み時とカウンタが一致しない場合
                            rtn = -100
                            PO_ErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています。" & vbNewLine & _
                                        "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"

                            GoTo PROC_EXIT
                        End If
                    End If

                    Dim dr As DataRow = ds.Tables(0).Rows(0)
                    '確定日制御
                    If PI_SimeType <> genmSimeType.Tudo Then
                        ' SEIQ_KAKUTEI_YMD is read with CStr and no ISNULL, so a NULL in it throws
                        ' and the lock returns -255; Trim removes padding before conversion.
                        Dim WW_Seiq_kakutei_Ymd As String = Com06_99toDD(CStr(dr("SEIQ_KAKUTEI_YMD")).Trim())    '請求確定年月日
                        Dim WW_DenSimYmd_99 As String = Com06_99toDD(PI_DenSimeYmd)   '伝票の請求締年月日

                        ' An empty confirmation date means nothing is confirmed. Otherwise both
                        ' dates pass through Com06_99toDD and are compared as strings, and a slip
                        ' whose converted closing date is on or before the converted confirmation
                        ' date is refused with -200.
                        If WW_Seiq_kakutei_Ymd <> "" AndAlso WW_Seiq_kakutei_Ymd >= WW_DenSimYmd_99 Then
                            rtn = -200
                            PO_ErrMsg = CStr(dr("TOKSK_RM")).Trim & " [" & PI_TokskCd & "]　は " & Com06_DayFmt(WW_DenSimYmd_99) & " で請求確定済みです。" & vbNewLine &
                                        "請求締切日が " & Com06_DayFmt(WW_DenSimYmd_99) & " の伝票は登録、変更できません"
                            GoTo PROC_EXIT
                        End If
                    End If

                ' No row: the master was deleted after the slip was read, reported as -150.
                Case Com01Def.Com01Err.Inv              '対象なし
                    rtn = -150
                    PO_ErrMsg = "対象の得意先マスタは他端末もしくは自端末により削除されています。" & vbNewLine & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"

                    GoTo PROC_EXIT

                ' A lock conflict leaves rtn at -255 with its own message, so callers see it as a
                ' general failure.
                Case Com01Def.Com01Err.LockErr          'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbNewLine & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    GoTo PROC_EXIT

                Case Else
                    PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" & vbNewLine & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"

                    GoTo PROC_EXIT
            End Select

            rtn = 0

        Catch ex As Exception
            ' Conversion errors in the counter or date reads end here with -255; ds is still
            ' disposed by the Finally block.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入金データヘッダレコードのロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      入金データ番号</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    正常終了</returns>
    ''' <returns>  -150:  ロック中レコード削除された</returns>
    ''' <returns>  -100:  ロック中レコード他端末更新</returns>
    ''' <remarks></remarks>
    Public Function Lock_D71_NYUKN_HD(ByVal PI_KaisyaCd As String,
                                           ByVal PI_DataNo As Integer,
                                           ByRef PO_ErrMsg As String,
                                           Optional PI_OldCnter As Integer = -1) As Integer

        Dim rtn As Integer = -255
        Dim ds As DataSet = Nothing
        Dim SqlTxt As String

        Try
            PO_ErrMsg = ""

            SqlTxt = ""
            ' Same UPDLOCK read as the master lock, keyed by DATA_NO and company; only CNTER is
            ' selected because nothing else is checked.
            SqlTxt = SqlTxt & "SELECT CNTER FROM D71_NYUKN_HD WITH (UPDLOCK) "
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_DataNo & " AND "
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            ds = New DataSet
            Dim ret As Com01Def.Com01Err = m_Com01.ExecuteAdapter(SqlTxt, ds, "")
            Select Case ret
                Case Com01Def.Com01Err.Ok               '成功
                    ' -1 skips the comparison. UpdateOneDenpyo and DeleteOneDenpyo pass the
                    ' header's CNTER, which is -1 only on a struct that was initialized and never
                    ' filled from a read.
                    If PI_OldCnter <> -1 Then
                        If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            '読み込み時とカウンタが一致しない場合
                            rtn = -100
                            PO_ErrMsg = "対象の入金データに対して他端末もしくは自端末から更新処理が行われています。" & vbNewLine & _
                                        "(入金データヘッダ　データNo[" & PI_DataNo & "])"

                            GoTo PROC_EXIT
                        End If
                    End If

                ' No row means the slip was deleted after it was read; callers pass -150 through
                ' to their own callers.
                Case Com01Def.Com01Err.Inv              '対象なし
                    rtn = -150
                    PO_ErrMsg = "対象の入金データは他端末もしくは自端末により削除されています。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.LockErr          'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT

                Case Else
                    PO_ErrMsg = "対象の入金データのロックに失敗しました。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT
            End Select

            rtn = 0

        Catch ex As Exception
            ' This method holds no transaction, so after an exception the caller's Finally block
            ' performs any rollback.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "入金データヘッダ処理"
    ''' <summary>
    ''' 入金データヘッダの追加
    ''' </summary>
    ''' <param name="PI_HdStruct">(IN)     対象情報ストラクチャ</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D71_NYUKN_HD(ByRef PI_HdStruct As gtypNykHd,
                                        ByVal PI_MntYmd As String,
                           ByRef PO_ErrMsg As String) As Integer

        ' Builds one INSERT ... VALUES statement; text fields pass through SqlEsc and numbers are
        ' written as literals.
        Dim rtn As Integer = -255
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' The column list and the VALUES list must stay in the same order and length; the
            ' summary lines are appended between the two halves after the body loop.
            SqlTxt.AppendLine("INSERT INTO D71_NYUKN_HD (")
            SqlTxt.AppendLine(" KAISYA_CD, ")
            SqlTxt.AppendLine(" DATA_NO, ")
            SqlTxt.AppendLine(" SETL_YMD, ")
            SqlTxt.AppendLine(" MON_SIMYMD, ")
            SqlTxt.AppendLine(" DEN_YMD, ")
            SqlTxt.AppendLine(" DEN_NO, ")
            SqlTxt.AppendLine(" FURI_OYA_DATA_NO, ")
            SqlTxt.AppendLine(" SEQSK_CD, ")
            SqlTxt.AppendLine(" TOKSK_CD, ")
            SqlTxt.AppendLine(" TAN_CD, ")
            SqlTxt.AppendLine(" BUKA_CD, ")
            SqlTxt.AppendLine(" JIGYOU_CD, ")
            SqlTxt.AppendLine(" SIME_YMD, ")
            SqlTxt.AppendLine(" NYUDEN_SYU_FL, ")
            SqlTxt.AppendLine(" SIME_TYPE, ")
            SqlTxt.AppendLine(" TEKI_CD, ")
            SqlTxt.AppendLine(" TEKI_NM, ")
            SqlTxt.AppendLine(" CHECK_FL, ")
            SqlTxt.AppendLine(" DENH_FL, ")
            SqlTxt.AppendLine(" TENSO_FL, ")
            SqlTxt.AppendLine(" IMPORT_FL, ")
            SqlTxt.AppendLine(" TOTAL_KIN, ")
            SqlTxt.AppendLine(" LINE_CNT, ")
            SqlTxt.AppendLine(" MNT_PG_ID, ")
            SqlTxt.AppendLine(" MNT_PC_NM, ")
            SqlTxt.AppendLine(" TRK_YMD, ")
            SqlTxt.AppendLine(" MNT_YMD, ")
            SqlTxt.AppendLine(" CHG_YMD, ")
            SqlTxt.AppendLine(" INPMAN, ")
            SqlTxt.AppendLine(" CNTER ")
            SqlTxt.AppendLine(") VALUES (")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.KAISYA_CD) & "', ")         '会社コード
            ' DATA_NO must already be numbered; InsertOneDenpyo fills it from FK01_GetSaiban
            ' before calling this method.
            SqlTxt.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")             'データ番号
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.SETL_YMD) & "', ")          '受渡日(精算日)
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.MON_SIMYMD) & "', ")        '月締年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.DEN_YMD) & "', ")           '伝票日付
            SqlTxt.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")              '伝票番号
            SqlTxt.AppendLine(" " & PI_HdStruct.FURI_OYA_DATA_NO & ", ")    '振込親データNo
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.SEQSK_CD) & "', ")          '請求先コード
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.TOKSK_CD) & "', ")          '得意先コード
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.TAN_CD) & "', ")            '担当者コード
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.BUKA_CD) & "', ")           '部課コード
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.JIGYOU_CD) & "', ")         '事業所コード
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.SIME_YMD) & "', ")          '請求締年月日
            ' NYUDEN_SYU_FL is always stored as 0 here and in Update_D71_NYUKN_HD, whatever the
            ' caller holds.
            SqlTxt.AppendLine(" " & 0 & ", ")                               '入金伝フラグ
            SqlTxt.AppendLine(" " & PI_HdStruct.SIME_TYPE & ", ")           '締処理区分(0:末,1:X,2:都度,3:繰越専用)
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.TEKI_CD) & "', ")           '摘要コード
            ' The N prefix marks a Unicode literal in SQL Server, so non-ASCII text such as
            ' Japanese is not converted to the database code page.
            SqlTxt.AppendLine(" N'" & SqlEsc(PI_HdStruct.TEKI_NM) & "', ")  '摘要名
            SqlTxt.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")            'チェックフラグ
            SqlTxt.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")             '伝票発行フラグ
            SqlTxt.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ")            '転送フラグ(0:未処理,1:移送済)
            SqlTxt.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")           'インポートフラグ（0:未処理 1:処理済)

            ' TOTAL_KIN and LINE_CNT are derived from Bd rather than taken from the struct's own
            ' TOTAL_KIN field.
            Dim W_LinCnt As Integer = 0             '行カウンタ初期化
            Dim W_TotalKin As Decimal = 0           '合計金額初期化

            ' A body counts when its KousinSiji is not Del and DelChk is False. Example: KIN 1000
            ' (Add), 500 (Del) and 300 (DelChk True) give TOTAL_KIN 1000 and LINE_CNT 1.
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del Then
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        W_TotalKin += PI_HdStruct.Bd(i).KIN   '金額の合計
                    End If
                    If PI_HdStruct.Bd(i).DelChk = False Then

                        W_LinCnt += 1   '行数をカウント
                    End If

                End If

            Next

            SqlTxt.AppendLine(" " & W_TotalKin & ", ")                      '合計金額
            SqlTxt.AppendLine(" " & W_LinCnt & ", ")                        '行数
            ' Every row this class writes is stamped with the same literal MNT_PG_ID and the
            ' terminal name from gstrTanmatuName.
            SqlTxt.AppendLine(" '" & "C22" & "', ")                         '更新処理ID
            SqlTxt.AppendLine(" N'" & gstrTanmatuName & "', ")      '端末名
            ' One timestamp, PI_MntYmd, fills the registration, update and change dates, so a new
            ' header has all three equal.
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")                     '登録年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")                     '更新年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")                     '変更年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_HdStruct.INPMAN) & "', ")            '入力者
            ' New headers start at CNTER 0; each Update_D71_NYUKN_HD adds 1, and Lock_D71_NYUKN_HD
            ' compares against that value.
            SqlTxt.AppendLine(" " & 0 & " ")                                'カウンター
            SqlTxt.AppendLine(") ")

            ' The affected-row count is filled but not examined for an insert; the result code
            ' alone decides success.
            Dim ret As Com01Def.Com01Err = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    GoTo PROC_EXIT

                ' A duplicate primary key means the numbered DATA_NO is already present; the slip
                ' is not saved and the caller receives -255.
                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗
                    PO_ErrMsg = "入金データヘッダの追加に失敗しました。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' No Finally block is needed here: the method opens no dataset and no transaction, and
            ' the caller's rollback covers a failure.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入金データヘッダの更新
    ''' </summary>
    ''' <param name="PI_HdStruct">(IN)     対象情報ストラクチャ</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D71_NYUKN_HD(ByRef PI_HdStruct As gtypNykHd,
                                        ByVal PI_MntYmd As String,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder
        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' IMPORT_FL, TRK_YMD and the key columns are absent from the SET list, so an update
            ' keeps their stored values.
            SqlTxt.AppendLine("UPDATE D71_NYUKN_HD SET ")
            SqlTxt.AppendLine(" SETL_YMD = '" & SqlEsc(PI_HdStruct.SETL_YMD) & "', ")          '受渡日(精算日)
            SqlTxt.AppendLine(" MON_SIMYMD = '" & SqlEsc(PI_HdStruct.MON_SIMYMD) & "', ")      '月締年月日
            SqlTxt.AppendLine(" DEN_YMD = '" & SqlEsc(PI_HdStruct.DEN_YMD) & "', ")            '伝票日付
            SqlTxt.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")                '伝票番号
            SqlTxt.AppendLine(" FURI_OYA_DATA_NO = " & PI_HdStruct.FURI_OYA_DATA_NO & ", ")  '振込親データNo
            SqlTxt.AppendLine(" SEQSK_CD = '" & SqlEsc(PI_HdStruct.SEQSK_CD) & "', ")          '請求先コード
            SqlTxt.AppendLine(" TOKSK_CD = '" & SqlEsc(PI_HdStruct.TOKSK_CD) & "', ")          '得意先コード
            SqlTxt.AppendLine(" TAN_CD = '" & SqlEsc(PI_HdStruct.TAN_CD) & "', ")              '担当者コード
            SqlTxt.AppendLine(" BUKA_CD = '" & SqlEsc(PI_HdStruct.BUKA_CD) & "', ")            '部課コード
            SqlTxt.AppendLine(" JIGYOU_CD = '" & SqlEsc(PI_HdStruct.JIGYOU_CD) & "', ")        '事業所コード
            SqlTxt.AppendLine(" SIME_YMD = '" & SqlEsc(PI_HdStruct.SIME_YMD) & "', ")         '請求締年月日
            SqlTxt.AppendLine(" NYUDEN_SYU_FL = " & 0 & ", ")                          '入金伝フラグ
            SqlTxt.AppendLine(" SIME_TYPE = " & PI_HdStruct.SIME_TYPE & ", ")          '締処理区分(0:末,1:X,2:都度,3:繰越専用)
            SqlTxt.AppendLine(" TEKI_CD = '" & SqlEsc(PI_HdStruct.TEKI_CD) & "', ")            '摘要コード
            SqlTxt.AppendLine(" TEKI_NM = N'" & SqlEsc(PI_HdStruct.TEKI_NM) & "', ")   '摘要名
            SqlTxt.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")            'チェックフラグ
            SqlTxt.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")              '伝票発行フラグ
            SqlTxt.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ")            '転送フラグ(0:未処理,1:移送済)

            Dim W_LinCnt As Integer = 0             '行カウンタ初期化
            Dim W_TotalKin As Decimal = 0           '合計金額初期化

            ' Same counting rule as Insert_D71_NYUKN_HD: lines marked Del or DelChk are left out
            ' of both the total and the line count.
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> enmKouSiji.Del Then
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        W_TotalKin += PI_HdStruct.Bd(i).KIN   '金額の合計
                    End If
                    If PI_HdStruct.Bd(i).DelChk = False Then

                        W_LinCnt += 1   '行数をカウント

                    End If
                End If

            Next

            SqlTxt.AppendLine(" TOTAL_KIN = " & W_TotalKin & ", ")                      '合計金額
            SqlTxt.AppendLine(" LINE_CNT = " & W_LinCnt & ", ")                        '行数
            SqlTxt.AppendLine(" MNT_PG_ID = '" & "C22" & "', ")                        '更新処理ID
            SqlTxt.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")     '端末名
            SqlTxt.AppendLine(" MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', ")                     '更新年月日
            SqlTxt.AppendLine(" CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', ")                     '変更年月日
            SqlTxt.AppendLine(" INPMAN = '" & SqlEsc(PI_HdStruct.INPMAN) & "', ")             '入力者
            ' The increment happens in SQL, so the stored value becomes its current value plus
            ' one; the caller's struct keeps the old CNTER, so a second update with the same
            ' struct is refused by the header lock with -100.
            SqlTxt.AppendLine(" CNTER = (CNTER + 1) ")                            'カウンター

            '更新対象のキー
            SqlTxt.AppendLine("WHERE ")
            ' Only DATA_NO and company select the row; the counter was already checked by
            ' Lock_D71_NYUKN_HD under the update lock.
            SqlTxt.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")        'データ番号
            SqlTxt.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_HdStruct.KAISYA_CD) & "' ")      '会社コード


            Dim ret As Com01Def.Com01Err = m_Com01.RunSql(SqlTxt.ToString, reccnt)
            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    ' Zero affected rows means the header vanished between the lock and this
                    ' statement, and the method fails with -255.
                    If reccnt <> 0 Then
                        '成功
                        rtn = 0
                    Else
                        '更新データがない
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                                     "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                        GoTo PROC_EXIT
                    End If

                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。" & vbNewLine & _
                                                                        "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' Exceptions during SQL building end here with -255, leaving the transaction to the
            ' caller.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入金データヘッダの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      データ番号</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D71_NYUKN_HD(ByVal PI_KaisyaCd As String,
                                        ByVal PI_DataNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer

            Dim SqlTxt As String

            SqlTxt = ""
            ' Deletes by DATA_NO and company only; the bodies are removed by a separate call to
            ' Delete_D72_NYUKN_BD.
            SqlTxt = SqlTxt & "DELETE FROM D71_NYUKN_HD "
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_DataNo & " AND "        'データ番号
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "      '会社コード

            ' Zero deleted rows still counts as success because the row count is not examined.
            ret = m_Com01.RunSql(SqlTxt, reccnt)
            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗        

                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。" & vbNewLine & _
                                "(入金データヘッダ　データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' No rollback is done here; the calling delete rolls back its transaction if it owns
            ' one.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "入金データボディ処理"
    ''' <summary>
    ''' 入金データボディの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      データ番号</param>
    ''' <param name="PI_BdStruct">(IN)      対象情報ストラクチャ</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D72_NYUKN_BD(ByVal PI_KaisyaCd As String,
                                        ByVal PI_DataNo As Integer,
                                        ByRef PI_BdStruct As gtypNykBd,
                                        ByVal PI_MntYmd As String,
                           ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer

        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Column and VALUES lists must stay aligned one to one; each new column needs an entry
            ' in both.
            SqlTxt.AppendLine("INSERT INTO D72_NYUKN_BD (")
            SqlTxt.AppendLine(" KAISYA_CD, ")              '会社コード 
            SqlTxt.AppendLine(" DATA_NO, ")                'データ番号 
            SqlTxt.AppendLine(" MEI_SEQ, ")                '明細SEQ 
            SqlTxt.AppendLine(" LINE_NO, ")                '行番号 
            SqlTxt.AppendLine(" DENKU_CD, ")               '伝区コード 
            SqlTxt.AppendLine(" KIN, ")                    '金額 
            SqlTxt.AppendLine(" ZEIOFF, ")                 '課税金額 
            SqlTxt.AppendLine(" ZEI, ")                    '内税 
            SqlTxt.AppendLine(" KAZEI_CD, ")               '課税コード 
            SqlTxt.AppendLine(" ZEIRIT, ")                 '税率 
            SqlTxt.AppendLine(" TEG_NO, ")                 '手形番号 
            SqlTxt.AppendLine(" FUR_YMD, ")                '振込日 
            SqlTxt.AppendLine(" TEG_YMD, ")                '手形期日 
            SqlTxt.AppendLine(" KOZA_CD, ")                '口座コード 
            SqlTxt.AppendLine(" BIKOU, ")                  '備考 
            SqlTxt.AppendLine(" SIRSK_CD, ")               '仕入先コード 
            SqlTxt.AppendLine(" CHECK_MK, ")
            SqlTxt.AppendLine(" MNT_PG_ID, ")              '更新処理ID 
            SqlTxt.AppendLine(" MNT_PC_NM, ")              '端末名 
            SqlTxt.AppendLine(" TRK_YMD, ")                '登録年月日 
            SqlTxt.AppendLine(" MNT_YMD, ")                '更新年月日 
            SqlTxt.AppendLine(" CHG_YMD, ")                '変更年月日 
            SqlTxt.AppendLine(" INPMAN, ")                 '入力者 
            SqlTxt.AppendLine(" CNTER ")                   'カウンター 
            SqlTxt.AppendLine(") VALUES (")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_KaisyaCd) & "', ")                  '会社コード 
            SqlTxt.AppendLine(" " & PI_DataNo & ", ")                  'データ番号 
            ' MEI_SEQ comes from the caller; together with DATA_NO and company it identifies the
            ' line in the update and delete statements.
            SqlTxt.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")                  '明細SEQ 
            SqlTxt.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")                  '行番号 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.DENKU_CD) & "', ")                  '伝区コード 
            SqlTxt.AppendLine(" " & PI_BdStruct.KIN & ", ")                  '金額 
            SqlTxt.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")                  '課税金額 
            SqlTxt.AppendLine(" " & PI_BdStruct.ZEI & ", ")                  '内税 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.KAZEI_CD) & "', ")                  '課税コード 
            SqlTxt.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")                  '税率 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.TEG_NO) & "', ")                  '手形番号 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.FUR_YMD) & "', ")                  '振込日 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.TEG_YMD) & "', ")                  '手形期日 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.KOZA_CD) & "', ")                  '口座コード 
            ' BIKOU is written as a Unicode literal, like the header's TEKI_NM.
            SqlTxt.AppendLine(" N'" & SqlEsc(PI_BdStruct.BIKOU) & "', ")                  '備考 
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.SIRSK_CD) & "', ")                  '仕入先コード 
            SqlTxt.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            SqlTxt.AppendLine(" '" & "C22" & "', ")                         '更新処理ID
            SqlTxt.AppendLine(" N'" & gstrTanmatuName & "', ")      '端末名
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")                     '登録年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")                     '更新年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")                     '変更年月日
            SqlTxt.AppendLine(" '" & SqlEsc(PI_BdStruct.INPMAN) & "', ")            '入力者
            ' Bodies also start at CNTER 0; Update_D72_NYUKN_BD increments it, but no method in
            ' this class compares a body counter.
            SqlTxt.AppendLine(" " & 0 & " ")             'カウンター
            SqlTxt.AppendLine(") ")

            ' The affected-row count is not used for an insert; a duplicate line is reported
            ' through PrKeyErr.
            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗       
                    PO_ErrMsg = "入金データボディの追加に失敗しました。" & vbNewLine & _
                                "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' Exceptions end here with -255; the slip-level method that called this one rolls back
            ' if it opened the transaction.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入金データボディの更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      データ番号</param>
    ''' <param name="PI_BdStruct">(IN)      対象情報ストラクチャ</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D72_NYUKN_BD(ByVal PI_KaisyaCd As String,
                                        ByVal PI_DataNo As Integer,
                                        ByRef PI_BdStruct As gtypNykBd,
                                        ByVal PI_MntYmd As String,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer

        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Only descriptive, amount and audit columns are set; the line is located by DATA_NO,
            ' MEI_SEQ and company, so MEI_SEQ cannot change here while LINE_NO can.
            SqlTxt.AppendLine("UPDATE D72_NYUKN_BD SET ")
            SqlTxt.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")                  '行番号 
            SqlTxt.AppendLine(" DENKU_CD = '" & SqlEsc(PI_BdStruct.DENKU_CD) & "', ")                  '伝区コード 
            SqlTxt.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")                  '金額 
            SqlTxt.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")                  '課税金額 
            SqlTxt.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")                  '内税 
            SqlTxt.AppendLine(" KAZEI_CD = '" & SqlEsc(PI_BdStruct.KAZEI_CD) & "', ")                  '課税コード 
            SqlTxt.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")                  '税率 
            SqlTxt.AppendLine(" TEG_NO = '" & SqlEsc(PI_BdStruct.TEG_NO) & "', ")                  '手形番号 
            SqlTxt.AppendLine(" FUR_YMD = '" & SqlEsc(PI_BdStruct.FUR_YMD) & "', ")                  '振込日 
            SqlTxt.AppendLine(" TEG_YMD = '" & SqlEsc(PI_BdStruct.TEG_YMD) & "', ")                  '手形期日 
            SqlTxt.AppendLine(" KOZA_CD = '" & SqlEsc(PI_BdStruct.KOZA_CD) & "', ")                  '口座コード 
            SqlTxt.AppendLine(" BIKOU = N'" & SqlEsc(PI_BdStruct.BIKOU) & "', ")                  '備考 
            SqlTxt.AppendLine(" SIRSK_CD = '" & SqlEsc(PI_BdStruct.SIRSK_CD) & "', ")                  '仕入先コード 
            SqlTxt.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            SqlTxt.AppendLine(" MNT_PG_ID = '" & "C22" & "', ")             '更新処理ID 
            SqlTxt.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")  '端末名 
            SqlTxt.AppendLine(" MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', ")           '更新年月日 
            SqlTxt.AppendLine(" CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', ")           '変更年月日 
            SqlTxt.AppendLine(" INPMAN = '" & SqlEsc(PI_BdStruct.INPMAN) & "', ")   '入力者 
            SqlTxt.AppendLine(" CNTER = (CNTER + 1) ")                      'カウンター 

            '更新対象のキー
            SqlTxt.AppendLine("WHERE ")
            ' The slip's DATA_NO comes from the header, not from the body struct, which carries no
            ' DATA_NO field.
            SqlTxt.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")       'データ番号
            SqlTxt.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")       '明細SEQ
            SqlTxt.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")    '会社コード 

            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    ' Zero affected rows means the line was deleted elsewhere; the method fails
                    ' with -255 and the whole edit stops.
                    If reccnt <> 0 Then
                        '成功
                        rtn = 0
                    Else
                        '更新データがない
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                                     "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                        GoTo PROC_EXIT
                    End If
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗    
                    PO_ErrMsg = "入金データボディの更新に失敗しました。" & vbNewLine & _
                                "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' Exceptions during SQL building end here with -255.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 入金データボディの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      データ番号</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <param name="PI_MeiSeq">  (IN)(省略可) MEISEQ(-1の時は全明細を削除)</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D72_NYUKN_BD(ByVal PI_KaisyaCd As String,
                                        ByVal PI_DataNo As Integer,
                                        ByRef PO_ErrMsg As String,
                                        Optional ByVal PI_MeiSeq As Integer = -1) As Integer


        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer

            Dim SqlTxt As String

            SqlTxt = ""
            ' One statement serves both single-line and whole-slip deletion, depending on
            ' PI_MeiSeq.
            SqlTxt = SqlTxt & "DELETE FROM D72_NYUKN_BD "
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_DataNo & " AND "        'データ番号
            ' -1 omits the MEI_SEQ condition and removes every line of the slip; any other value
            ' removes one line.
            If PI_MeiSeq <> -1 Then
                SqlTxt = SqlTxt & " MEI_SEQ = " & PI_MeiSeq & " AND "        '明細SEQ
            End If
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "      '会社コード

            ret = m_Com01.RunSql(SqlTxt, reccnt)
            Select Case ret
                ' Success does not depend on the row count, so deleting a line that is already
                ' gone is not an error.
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message names the single MEI_SEQ or all lines, matching which condition
                    ' was built above.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"

                    End If
                    GoTo PROC_EXIT

                Case Else           '失敗        

                    PO_ErrMsg = "入金データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                    "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"

                    End If
                    GoTo PROC_EXIT

            End Select

        Catch ex As Exception
            ' Exceptions end here with -255 and leave any transaction to the caller.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "入金データヘッダ履歴ファイル処理"
    ''' <summary>
    ''' 入金データヘッダ履歴ファイルの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      データ番号</param>
    ''' <param name="PI_LogKbn">  (IN)      削除or更新区分</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR71_NYUKN_HD_LOG(ByVal PI_KaisyaCd As String,
                                             ByVal PI_DataNo As Integer,
                                             ByVal PI_LogKbn As genmLogKbn,
                                             ByVal PI_MntYmd As String,
                                             ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' INSERT ... SELECT copies the live header into history; when the header row does not
            ' exist nothing is inserted and the call still succeeds.
            SqlTxt.AppendLine("INSERT INTO DR71_NYUKN_HD_LOG (")
            SqlTxt.AppendLine(" KAISYA_CD, ")
            SqlTxt.AppendLine(" DATA_NO, ")
            SqlTxt.AppendLine(" SETL_YMD, ")
            SqlTxt.AppendLine(" MON_SIMYMD, ")
            SqlTxt.AppendLine(" DEN_YMD, ")
            SqlTxt.AppendLine(" DEN_NO, ")
            SqlTxt.AppendLine(" FURI_OYA_DATA_NO, ")
            SqlTxt.AppendLine(" SEQSK_CD, ")
            SqlTxt.AppendLine(" TOKSK_CD, ")
            SqlTxt.AppendLine(" TAN_CD, ")
            SqlTxt.AppendLine(" BUKA_CD, ")
            SqlTxt.AppendLine(" JIGYOU_CD, ")
            SqlTxt.AppendLine(" SIME_YMD, ")
            SqlTxt.AppendLine(" NYUDEN_SYU_FL, ")
            SqlTxt.AppendLine(" SIME_TYPE, ")
            SqlTxt.AppendLine(" TEKI_CD, ")
            SqlTxt.AppendLine(" TEKI_NM, ")
            SqlTxt.AppendLine(" CHECK_FL, ")
            SqlTxt.AppendLine(" DENH_FL, ")
            SqlTxt.AppendLine(" TENSO_FL, ")
            SqlTxt.AppendLine(" LOG_FL, ")
            SqlTxt.AppendLine(" IMPORT_FL, ")
            SqlTxt.AppendLine(" TOTAL_KIN, ")
            SqlTxt.AppendLine(" LINE_CNT, ")
            SqlTxt.AppendLine(" MNT_PG_ID, ")
            SqlTxt.AppendLine(" MNT_PC_NM, ")
            SqlTxt.AppendLine(" TRK_YMD, ")
            SqlTxt.AppendLine(" MNT_YMD, ")
            SqlTxt.AppendLine(" CHG_YMD, ")
            SqlTxt.AppendLine(" INPMAN, ")
            SqlTxt.AppendLine(" CNTER ")
            SqlTxt.AppendLine(") ")
            ' The select list must follow the column list item for item, including the extra
            ' LOG_FL value that the live table does not have.
            SqlTxt.AppendLine("SELECT ")
            SqlTxt.AppendLine(" NH.KAISYA_CD, ")
            SqlTxt.AppendLine(" NH.DATA_NO, ")
            SqlTxt.AppendLine(" NH.SETL_YMD, ")
            SqlTxt.AppendLine(" NH.MON_SIMYMD, ")
            SqlTxt.AppendLine(" NH.DEN_YMD, ")
            SqlTxt.AppendLine(" NH.DEN_NO, ")
            SqlTxt.AppendLine(" NH.FURI_OYA_DATA_NO, ")
            SqlTxt.AppendLine(" NH.SEQSK_CD, ")
            SqlTxt.AppendLine(" NH.TOKSK_CD, ")
            SqlTxt.AppendLine(" NH.TAN_CD, ")
            SqlTxt.AppendLine(" NH.BUKA_CD, ")
            SqlTxt.AppendLine(" NH.JIGYOU_CD, ")
            SqlTxt.AppendLine(" NH.SIME_YMD, ")
            SqlTxt.AppendLine(" NH.NYUDEN_SYU_FL, ")
            SqlTxt.AppendLine(" NH.SIME_TYPE, ")
            SqlTxt.AppendLine(" NH.TEKI_CD, ")
            SqlTxt.AppendLine(" NH.TEKI_NM, ")
            SqlTxt.AppendLine(" NH.CHECK_FL, ")
            SqlTxt.AppendLine(" NH.DENH_FL, ")

            '赤黒転記区分の特別処理
            If PI_LogKbn = genmLogKbn.Delete Then
                '削除の場合
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    'マスタで使用する場合
                    SqlTxt.AppendLine(" (CASE NH.TENSO_FL ")
                    ' For deletions with gunyAKAKUROTENKI_KBN set to Ari, a TENSO_FL of Zumi is
                    ' recorded as SaisiJisseki in the history row; every other value, and every
                    ' insert or update entry, is copied as stored. Enum members concatenated into
                    ' the text become their numeric values, so the CASE compares numbers.
                    SqlTxt.AppendLine("   WHEN " & genmTensoFl.Zumi & " THEN " & genmTensoFl.SaisiJisseki & " ")
                    SqlTxt.AppendLine("   ELSE NH.TENSO_FL ")
                    SqlTxt.AppendLine("  END) AS TENSO_FL, ")
                Else
                    'マスタで使用しない場合は特別処理なし
                    SqlTxt.AppendLine(" NH.TENSO_FL, ")
                End If
            Else
                '追加・更新の場合は特別処理なし
                SqlTxt.AppendLine(" NH.TENSO_FL, ")
            End If
            ' LOG_FL receives the numeric value of PI_LogKbn as a quoted literal, which separates
            ' insert, update and delete entries for the same slip.
            SqlTxt.AppendLine(" '" & PI_LogKbn & "', ")
            SqlTxt.AppendLine(" NH.IMPORT_FL, ")
            SqlTxt.AppendLine(" NH.TOTAL_KIN, ")
            SqlTxt.AppendLine(" NH.LINE_CNT, ")
            SqlTxt.AppendLine(" '" & "C22" & "', ")                         '更新処理ID
            SqlTxt.AppendLine(" N'" & gstrTanmatuName & "', ")              '端末名
            SqlTxt.AppendLine(" NH.TRK_YMD, ")
            ' MNT_YMD and CHG_YMD of the history row both take PI_MntYmd, while TRK_YMD keeps the
            ' original registration date of the slip.
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            If PI_LogKbn = genmLogKbn.Delete Then
                'ログ区分が削除の場合は、ログファイル入力者は、ログ出力者にする
                SqlTxt.AppendLine(" '" & gstrInpMan & "', ")
            Else
                SqlTxt.AppendLine(" NH.INPMAN, ")
            End If
            ' CNTER is copied as stored, so the history shows the counter the slip had when it was
            ' logged.
            SqlTxt.AppendLine(" NH.CNTER ")
            SqlTxt.AppendLine("FROM ")
            SqlTxt.AppendLine(" D71_NYUKN_HD AS NH ")
            SqlTxt.AppendLine("WHERE ")
            SqlTxt.AppendLine(" NH.DATA_NO = " & PI_DataNo & " AND ")        'データ番号
            SqlTxt.AppendLine(" NH.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")      '会社コード

            ' The affected-row count is not examined, so logging a slip with no header row is not
            ' an error.
            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗
                    PO_ErrMsg = "入金履歴データヘッダの追加に失敗しました。" & vbNewLine & _
                                "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' Exceptions end here with -255; a failed history write aborts the slip operation that
            ' called it.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "入金データボディ履歴ファイル処理"
    ''' <summary>
    ''' 入金データボディ履歴ファイルの追加(全件まとめて出力)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_DataNo">  (IN)      データ番号</param>
    ''' <param name="PI_LogKbn">  (IN)      削除or更新区分</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR72_NYUKN_BD_LOG_All(ByVal PI_KaisyaCd As String,
                                             ByVal PI_DataNo As Integer,
                                             ByVal PI_LogKbn As genmLogKbn,
                                             ByVal PI_MntYmd As String,
                                             ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Copies every current body line of the slip in one statement; a slip with no lines
            ' inserts nothing and still succeeds.
            SqlTxt.AppendLine("INSERT INTO DR72_NYUKN_BD_LOG (")
            SqlTxt.AppendLine(" KAISYA_CD, ")              '会社コード 
            SqlTxt.AppendLine(" DATA_NO, ")                'データ番号 
            SqlTxt.AppendLine(" MEI_SEQ, ")                '明細SEQ 
            SqlTxt.AppendLine(" LINE_NO, ")                '行番号 
            SqlTxt.AppendLine(" DENKU_CD, ")               '伝区コード 
            SqlTxt.AppendLine(" KIN, ")                    '金額 
            SqlTxt.AppendLine(" ZEIOFF, ")                 '課税金額 
            SqlTxt.AppendLine(" ZEI, ")                    '内税 
            SqlTxt.AppendLine(" KAZEI_CD, ")               '課税コード 
            SqlTxt.AppendLine(" ZEIRIT, ")                 '税率 
            SqlTxt.AppendLine(" TEG_NO, ")                 '手形番号 
            SqlTxt.AppendLine(" FUR_YMD, ")                '振込日 
            SqlTxt.AppendLine(" TEG_YMD, ")                '手形期日 
            SqlTxt.AppendLine(" KOZA_CD, ")                '口座コード 
            SqlTxt.AppendLine(" BIKOU, ")                  '備考 
            SqlTxt.AppendLine(" SIRSK_CD, ")               '仕入先コード 
            SqlTxt.AppendLine(" CHECK_MK, ")
            SqlTxt.AppendLine(" MNT_PG_ID, ")              '更新処理ID 
            SqlTxt.AppendLine(" MNT_PC_NM, ")              '端末名 
            SqlTxt.AppendLine(" TRK_YMD, ")                '登録年月日 
            SqlTxt.AppendLine(" MNT_YMD, ")                '更新年月日 
            SqlTxt.AppendLine(" CHG_YMD, ")                '変更年月日 
            SqlTxt.AppendLine(" INPMAN, ")                 '入力者 
            SqlTxt.AppendLine(" CNTER ")                   'カウンター 
            SqlTxt.AppendLine(") ")
            ' The select list matches the column list one to one; there is no LOG_FL column for
            ' bodies.
            SqlTxt.AppendLine("SELECT ")
            SqlTxt.AppendLine(" NB.KAISYA_CD, ")
            SqlTxt.AppendLine(" NB.DATA_NO, ")
            SqlTxt.AppendLine(" NB.MEI_SEQ, ")
            SqlTxt.AppendLine(" NB.LINE_NO, ")
            SqlTxt.AppendLine(" NB.DENKU_CD, ")
            SqlTxt.AppendLine(" NB.KIN, ")
            SqlTxt.AppendLine(" NB.ZEIOFF, ")
            SqlTxt.AppendLine(" NB.ZEI, ")
            SqlTxt.AppendLine(" NB.KAZEI_CD, ")
            SqlTxt.AppendLine(" NB.ZEIRIT, ")
            SqlTxt.AppendLine(" NB.TEG_NO, ")
            SqlTxt.AppendLine(" NB.FUR_YMD, ")
            SqlTxt.AppendLine(" NB.TEG_YMD, ")
            SqlTxt.AppendLine(" NB.KOZA_CD, ")
            SqlTxt.AppendLine(" NB.BIKOU, ")
            SqlTxt.AppendLine(" NB.SIRSK_CD, ")
            SqlTxt.AppendLine(" NB.CHECK_MK, ")
            ' Unlike the header history, MNT_PG_ID and MNT_PC_NM are copied from each stored line
            ' rather than set to the current program and terminal.
            SqlTxt.AppendLine(" NB.MNT_PG_ID, ")              '更新処理ID 
            SqlTxt.AppendLine(" NB.MNT_PC_NM, ")              '端末名 
            SqlTxt.AppendLine(" NB.TRK_YMD, ")
            ' MNT_YMD and CHG_YMD take the logging timestamp; TRK_YMD keeps each line's own
            ' registration date.
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "', ")
            If PI_LogKbn = genmLogKbn.Delete Then
                'ログ区分が削除の場合は、ログファイル入力者は、ログ出力者にする
                SqlTxt.AppendLine(" '" & gstrInpMan & "', ")
            Else
                SqlTxt.AppendLine(" NB.INPMAN, ")
            End If
            ' Each line's CNTER is copied as stored.
            SqlTxt.AppendLine(" NB.CNTER ")
            SqlTxt.AppendLine("FROM ")
            SqlTxt.AppendLine(" D72_NYUKN_BD AS NB ")
            SqlTxt.AppendLine("WHERE ")
            SqlTxt.AppendLine(" NB.DATA_NO = " & PI_DataNo & " AND ")        'データ番号
            SqlTxt.AppendLine(" NB.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")      '会社コード

            ' Zero inserted rows still counts as success, so a slip without lines logs only its
            ' header.
            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗
                    PO_ErrMsg = "入金履歴データボディの追加に失敗しました。" & vbNewLine & _
                                "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function


#End Region

#Region "得意先売上入金累計処理"
    ''' <summary>
    ''' 得意先売上入金累計テーブルの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_DataNo">  (IN)     データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Private Function Insert_R11_URINYUKN(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByVal PI_MntYmd As String,
                            ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As String

        Try
            PO_ErrMsg = ""

            SqlTxt = ""
            ' Builds the receivable summary rows for one slip by aggregating its stored bodies;
            ' nothing is read from the struct, so the bodies must already be written.
            SqlTxt = SqlTxt & "INSERT INTO R11_URINYUKN ("
            SqlTxt = SqlTxt & " KAISYA_CD, "
            SqlTxt = SqlTxt & " SEQSK_CD, "
            SqlTxt = SqlTxt & " TOKSK_CD, "
            SqlTxt = SqlTxt & " SETL_YMD, "
            SqlTxt = SqlTxt & " MON_SIMYMD, "
            SqlTxt = SqlTxt & " DEN_YMD, "
            SqlTxt = SqlTxt & " JIGYOU_CD, "
            SqlTxt = SqlTxt & " DEN_BNR_CD, "
            SqlTxt = SqlTxt & " DATA_NO, "
            SqlTxt = SqlTxt & " DENKU_CD, "
            SqlTxt = SqlTxt & " SIME_TYPE, "
            SqlTxt = SqlTxt & " ZEIOFF, "
            SqlTxt = SqlTxt & " ZEI, "
            SqlTxt = SqlTxt & " IKKATUZEI, "
            SqlTxt = SqlTxt & " KEIJO_FL, "
            SqlTxt = SqlTxt & " MNT_PG_ID, "
            SqlTxt = SqlTxt & " MNT_PC_NM, "
            SqlTxt = SqlTxt & " TRK_YMD, "
            SqlTxt = SqlTxt & " MNT_YMD, "
            SqlTxt = SqlTxt & " INPMAN "
            SqlTxt = SqlTxt & ") "
            SqlTxt = SqlTxt & "SELECT "
            SqlTxt = SqlTxt & " NH.KAISYA_CD, "
            SqlTxt = SqlTxt & " NH.SEQSK_CD, "
            SqlTxt = SqlTxt & " NH.TOKSK_CD, "
            SqlTxt = SqlTxt & " NH.SETL_YMD, "
            SqlTxt = SqlTxt & " NH.MON_SIMYMD, "
            SqlTxt = SqlTxt & " NH.DEN_YMD, "
            SqlTxt = SqlTxt & " NH.JIGYOU_CD, "
            ' DEN_BNR_CD is the first character of each line's DENKU_CD.
            SqlTxt = SqlTxt & " LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, "
            SqlTxt = SqlTxt & " NH.DATA_NO, "
            SqlTxt = SqlTxt & " NB.DENKU_CD, "
            SqlTxt = SqlTxt & " NH.SIME_TYPE, "
            ' Amounts are summed per DENKU_CD and multiplied by that code's URIK_FUGO. Example:
            ' two lines with the same DENKU_CD, ZEIOFF 1000 and 2000, and URIK_FUGO -1 give one
            ' row with ZEIOFF -3000.
            SqlTxt = SqlTxt & " (SUM(NB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "
            SqlTxt = SqlTxt & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS ZEI, "
            ' IKKATUZEI receives the same signed tax sum as ZEI.
            SqlTxt = SqlTxt & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS IKKATUZEI, "
            SqlTxt = SqlTxt & " " & FKDef.genmKeijoFl.Zumi & " AS KEIJO_FL, "
            SqlTxt = SqlTxt & " " & "'C22'" & ", "
            SqlTxt = SqlTxt & " N'" & gstrTanmatuName & "', "
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "' AS TRK_YMD, "
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "' AS MNT_YMD, "
            SqlTxt = SqlTxt & " '" & gstrInpMan & "' AS INPMAN "
            SqlTxt = SqlTxt & "FROM "
            SqlTxt = SqlTxt & " D71_NYUKN_HD AS NH "
            SqlTxt = SqlTxt & " INNER JOIN D72_NYUKN_BD AS NB ON "
            SqlTxt = SqlTxt & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            SqlTxt = SqlTxt & "   NH.DATA_NO = NB.DATA_NO) "
            ' Inner join: lines whose DENKU_CD has no C06_DENKU row are left out of the summary.
            SqlTxt = SqlTxt & " INNER JOIN C06_DENKU AS DK ON "
            SqlTxt = SqlTxt & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            SqlTxt = SqlTxt & "   NB.DENKU_CD = DK.DENKU_CD) "
            SqlTxt = SqlTxt & "WHERE "
            ' Codes whose URIK_FUGO is 0 produce no summary row at all.
            SqlTxt = SqlTxt & " DK.URIK_FUGO <> 0 AND "
            SqlTxt = SqlTxt & " NH.DATA_NO = " & PI_DataNo & " AND "
            SqlTxt = SqlTxt & " NH.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "
            ' Every non-aggregated select item is grouped, including URIK_FUGO, so the result is
            ' one row per DENKU_CD of the slip.
            SqlTxt = SqlTxt & "GROUP BY "
            SqlTxt = SqlTxt & " NH.KAISYA_CD, "
            SqlTxt = SqlTxt & " NH.SEQSK_CD, "
            SqlTxt = SqlTxt & " NH.TOKSK_CD, "
            SqlTxt = SqlTxt & " NH.SETL_YMD, "
            SqlTxt = SqlTxt & " NH.MON_SIMYMD, "
            SqlTxt = SqlTxt & " NH.DEN_YMD, "
            SqlTxt = SqlTxt & " NH.SIME_TYPE, "
            SqlTxt = SqlTxt & " NH.JIGYOU_CD, "
            SqlTxt = SqlTxt & " NH.DATA_NO, "
            SqlTxt = SqlTxt & " NB.DENKU_CD, "
            SqlTxt = SqlTxt & " DK.URIK_FUGO "

            ' When no line qualifies the INSERT adds no rows and still returns Ok.
            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗        
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            ' Exceptions end here with -255 and abort the slip operation that called this method.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 得意先売上入金累計テーブルの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_DataNo">  (IN)     データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Private Function Delete_R11_URINYUKN(ByVal PI_KaisyaCd As String,
                                        ByVal PI_DataNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As String '厳密なデータ作成時に更新前データを削除

        Try
            PO_ErrMsg = ""

            SqlTxt = ""
            SqlTxt = SqlTxt & "DELETE FROM R11_URINYUKN "
            SqlTxt = SqlTxt & "WHERE "
            ' Removes rows of this DATA_NO only where DEN_BNR_CD is the literal '6', the same
            ' value passed to numbering in InsertOneDenpyo.
            SqlTxt = SqlTxt & " DEN_BNR_CD = '" & "6" & "' AND "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_DataNo & " AND "
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            ' Zero deleted rows is success, which covers a slip that never had summary rows.
            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "得意先請求累計処理"
    ''' <summary>
    ''' 得意先請求累計テーブルの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_DataNo">  (IN)     データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByVal PI_MntYmd As String,
                            ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As String

        Try
            PO_ErrMsg = ""

            SqlTxt = ""
            ' Builds billing-summary rows from the stored bodies; called only for Tuki slips by
            ' InsertOneDenpyo and UpdateOneDenpyo.
            SqlTxt = SqlTxt & "INSERT INTO R12_SEIQ ("
            SqlTxt = SqlTxt & " KAISYA_CD, "
            SqlTxt = SqlTxt & " SEQSK_CD, "
            SqlTxt = SqlTxt & " TOKSK_CD, "
            SqlTxt = SqlTxt & " SEIQ_YMD, "
            SqlTxt = SqlTxt & " JIGYOU_CD, "
            SqlTxt = SqlTxt & " DEN_BNR_CD, "
            SqlTxt = SqlTxt & " DATA_NO, "
            SqlTxt = SqlTxt & " DENKU_CD, "
            SqlTxt = SqlTxt & " ZEIOFF, "
            SqlTxt = SqlTxt & " ZEI, "
            SqlTxt = SqlTxt & " IKKATUZEI, "
            SqlTxt = SqlTxt & " KEIJO_FL, "
            SqlTxt = SqlTxt & " MNT_PG_ID, "
            SqlTxt = SqlTxt & " MNT_PC_NM, "
            SqlTxt = SqlTxt & " TRK_YMD, "
            SqlTxt = SqlTxt & " MNT_YMD, "
            SqlTxt = SqlTxt & " INPMAN "
            SqlTxt = SqlTxt & ") "
            SqlTxt = SqlTxt & "SELECT "
            SqlTxt = SqlTxt & " NH.KAISYA_CD, "
            SqlTxt = SqlTxt & " NH.SEQSK_CD, "
            SqlTxt = SqlTxt & " NH.TOKSK_CD, "
            ' The billing date column takes the header's SIME_YMD; unlike R11, no settlement date,
            ' slip date or SIME_TYPE is stored.
            SqlTxt = SqlTxt & " NH.SIME_YMD AS SEIQ_YMD, "
            SqlTxt = SqlTxt & " NH.JIGYOU_CD, "
            SqlTxt = SqlTxt & " LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, "
            SqlTxt = SqlTxt & " NH.DATA_NO, "
            SqlTxt = SqlTxt & " NB.DENKU_CD, "
            ' Same signed sums per DENKU_CD as Insert_R11_URINYUKN, with the same exclusion of
            ' codes whose URIK_FUGO is 0.
            SqlTxt = SqlTxt & " (SUM(NB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "
            SqlTxt = SqlTxt & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS ZEI, "
            SqlTxt = SqlTxt & " (SUM(NB.ZEI) * DK.URIK_FUGO) AS IKKATUZEI, "
            SqlTxt = SqlTxt & " " & FKDef.genmKeijoFl.Zumi & " AS KEIJO_FL, "
            SqlTxt = SqlTxt & " " & "'C22'" & ", "
            SqlTxt = SqlTxt & " N'" & gstrTanmatuName & "', "
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "' AS TRK_YMD, "
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "' AS MNT_YMD, "
            SqlTxt = SqlTxt & " '" & gstrInpMan & "' AS INPMAN "
            SqlTxt = SqlTxt & "FROM "
            SqlTxt = SqlTxt & " D71_NYUKN_HD AS NH "
            SqlTxt = SqlTxt & " INNER JOIN D72_NYUKN_BD AS NB ON "
            SqlTxt = SqlTxt & "  (NH.KAISYA_CD = NB.KAISYA_CD AND "
            SqlTxt = SqlTxt & "   NH.DATA_NO = NB.DATA_NO) "
            SqlTxt = SqlTxt & " INNER JOIN C06_DENKU AS DK ON "
            SqlTxt = SqlTxt & "  (NB.KAISYA_CD = DK.KAISYA_CD AND "
            SqlTxt = SqlTxt & "   NB.DENKU_CD = DK.DENKU_CD) "
            SqlTxt = SqlTxt & "WHERE "
            ' Lines whose code has URIK_FUGO 0 are left out, so a slip made only of such lines
            ' gets no billing-summary row.
            SqlTxt = SqlTxt & " DK.URIK_FUGO <> 0 AND "
            SqlTxt = SqlTxt & " NH.DATA_NO = " & PI_DataNo & " AND "
            SqlTxt = SqlTxt & " NH.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "
            SqlTxt = SqlTxt & "GROUP BY "
            SqlTxt = SqlTxt & " NH.KAISYA_CD, "
            SqlTxt = SqlTxt & " NH.SEQSK_CD, "
            SqlTxt = SqlTxt & " NH.TOKSK_CD, "
            SqlTxt = SqlTxt & " NH.SIME_YMD, "
            SqlTxt = SqlTxt & " NH.JIGYOU_CD, "
            SqlTxt = SqlTxt & " NH.DATA_NO, "
            SqlTxt = SqlTxt & " NB.DENKU_CD, "
            SqlTxt = SqlTxt & " DK.URIK_FUGO "

            ' Zero inserted rows still returns Ok.
            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗        
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_DataNo & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 得意先請求累計テーブルの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_DataNo">  (IN)     データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String,
                                        ByVal PI_DataNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As String

        Try
            PO_ErrMsg = ""

            SqlTxt = ""
            SqlTxt = SqlTxt & "DELETE FROM R12_SEIQ "
            SqlTxt = SqlTxt & "WHERE "
            ' Removes rows of this DATA_NO only where DEN_BNR_CD is the literal '6'; zero deleted
            ' rows is success.
            SqlTxt = SqlTxt & " DEN_BNR_CD = '" & "6" & "' AND "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_DataNo & " AND "
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "

            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "得意先売上入金累計処理(売掛金⇔前受金振替)"
    ''' <summary>
    ''' 得意先売上入金累計テーブルの追加（売掛金⇒前受金振替処理用）
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_NyuknDataNo">(IN)     入金データNo</param>
    ''' <param name="PO_ErrMsg">   (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_R11_URINYUKN_UrikakekinFurikae_Ko(ByVal PI_KaisyaCd As String,
                                                             ByVal PI_NyuknDataNo As Integer,
                                                             ByVal PI_MntYmd As String,
                                                             ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Writes one summary row per sales customer for the amounts this payment allocated in
            ' D16_URI_KESI, under the fixed codes '6' and '631'.
            SqlTxt.AppendLine("INSERT INTO R11_URINYUKN ( ")
            SqlTxt.AppendLine(" KAISYA_CD, ")
            SqlTxt.AppendLine(" SEQSK_CD, ")
            SqlTxt.AppendLine(" TOKSK_CD, ")
            SqlTxt.AppendLine(" SETL_YMD, ")
            SqlTxt.AppendLine(" MON_SIMYMD, ")
            SqlTxt.AppendLine(" DEN_YMD, ")
            SqlTxt.AppendLine(" JIGYOU_CD, ")
            SqlTxt.AppendLine(" DEN_BNR_CD, ")
            SqlTxt.AppendLine(" DATA_NO, ")
            SqlTxt.AppendLine(" DENKU_CD, ")
            SqlTxt.AppendLine(" SIME_TYPE, ")
            SqlTxt.AppendLine(" ZEIOFF, ")
            SqlTxt.AppendLine(" ZEI, ")
            SqlTxt.AppendLine(" IKKATUZEI, ")
            SqlTxt.AppendLine(" KEIJO_FL, ")
            SqlTxt.AppendLine(" MNT_PG_ID, ")
            SqlTxt.AppendLine(" MNT_PC_NM, ")
            SqlTxt.AppendLine(" TRK_YMD, ")
            SqlTxt.AppendLine(" MNT_YMD, ")
            SqlTxt.AppendLine(" INPMAN ")
            SqlTxt.AppendLine(") ")
            SqlTxt.AppendLine("SELECT ")
            SqlTxt.AppendLine(" D71.KAISYA_CD, ")
            SqlTxt.AppendLine(" D71.SEQSK_CD, ")
            ' TOKSK_CD comes from the sales header D11 reached through each allocation, not from
            ' the payment header, so allocations to two customers' sales give two rows.
            SqlTxt.AppendLine(" D11.TOKSK_CD, ")
            SqlTxt.AppendLine(" D71.SETL_YMD, ")
            SqlTxt.AppendLine(" D71.MON_SIMYMD, ")
            SqlTxt.AppendLine(" D71.DEN_YMD, ")
            SqlTxt.AppendLine(" D71.JIGYOU_CD, ")
            ' DEN_BNR_CD and DENKU_CD are fixed literals here instead of being derived from body
            ' lines.
            SqlTxt.AppendLine(" '6', ")
            SqlTxt.AppendLine(" D71.DATA_NO, ")
            SqlTxt.AppendLine(" '631', ")
            SqlTxt.AppendLine(" D71.SIME_TYPE, ")
            ' Allocated amounts are summed per customer and signed by the URIK_FUGO of code '631';
            ' the tax columns are 0. Example: allocations of 3000 and 2000 to one customer's sales
            ' with URIK_FUGO 1 give ZEIOFF 5000.
            SqlTxt.AppendLine(" (SUM(D16.KESI_KIN) * C06.URIK_FUGO) AS ZEIOFF, ")
            SqlTxt.AppendLine(" 0 AS ZEI, ")
            SqlTxt.AppendLine(" 0 AS IKKATUZEI, ")
            SqlTxt.AppendLine(" " & FKDef.genmKeijoFl.Zumi & " AS KEIJO_FL, ")
            SqlTxt.AppendLine(" " & "'C22'" & ", ")
            SqlTxt.AppendLine(" N'" & gstrTanmatuName & "', ")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "' AS TRK_YMD, ")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "' AS MNT_YMD, ")
            SqlTxt.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
            SqlTxt.AppendLine("FROM ")
            SqlTxt.AppendLine(" D71_NYUKN_HD AS D71 ")
            ' Allocations are matched by NYUKN_DATA_NO, the payment side of D16_URI_KESI.
            SqlTxt.AppendLine(" INNER JOIN D16_URI_KESI AS D16 ON ")
            SqlTxt.AppendLine("   D16.NYUKN_DATA_NO = D71.DATA_NO AND ")
            SqlTxt.AppendLine("   D16.KAISYA_CD = '" & gstrKaiCd & "'")
            SqlTxt.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            ' C06 is joined on the fixed code and company only, so it contributes one URIK_FUGO
            ' value to every row.
            SqlTxt.AppendLine("   C06.DENKU_CD = '631' AND ")
            SqlTxt.AppendLine("   C06.KAISYA_CD = '" & gstrKaiCd & "'")
            SqlTxt.AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
            SqlTxt.AppendLine("   D11.DATA_NO = D16.DATA_NO AND  ")
            SqlTxt.AppendLine("   D11.KAISYA_CD = '" & gstrKaiCd & "'")
            ' The M32_TOKSK join adds no columns; it only drops allocations whose sales customer
            ' has no master row.
            SqlTxt.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            SqlTxt.AppendLine("   M32.TOKSK_CD = D11.TOKSK_CD AND ")
            SqlTxt.AppendLine("   M32.KAISYA_CD = '" & gstrKaiCd & "'")
            SqlTxt.AppendLine("WHERE ")
            SqlTxt.AppendLine(" D71.DATA_NO = " & PI_NyuknDataNo & " AND ")
            SqlTxt.AppendLine(" D71.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")
            SqlTxt.AppendLine("GROUP BY ")
            SqlTxt.AppendLine(" D71.KAISYA_CD, ")
            SqlTxt.AppendLine(" D71.SEQSK_CD, ")
            SqlTxt.AppendLine(" D11.TOKSK_CD, ")
            SqlTxt.AppendLine(" D71.SETL_YMD, ")
            SqlTxt.AppendLine(" D71.MON_SIMYMD, ")
            SqlTxt.AppendLine(" D71.DEN_YMD, ")
            SqlTxt.AppendLine(" D71.SIME_TYPE, ")
            SqlTxt.AppendLine(" D71.JIGYOU_CD, ")
            SqlTxt.AppendLine(" D71.DATA_NO, ")
            SqlTxt.AppendLine(" C06.URIK_FUGO ")

            ' A payment with no allocations inserts nothing and still succeeds.
            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード[631])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード[631])"

                    GoTo PROC_EXIT
                Case Else           '失敗        
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード[631])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 得意先売上入金累計テーブルの追加（前受金⇒売掛金振替処理用）
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_DataNo">  (IN)     入金データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_R11_URINYUKN_UrikakekinFurikae_Oya(ByVal PI_KaisyaCd As String,
                                                             ByVal PI_DataNo As Integer,
                                                             ByVal PI_MntYmd As String,
                                                             ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Writes the offsetting row for the '631' rows that
            ' Insert_R11_URINYUKN_UrikakekinFurikae_Ko stored, so that method must run first for
            ' this DATA_NO.
            SqlTxt.AppendLine("INSERT INTO R11_URINYUKN ( ")
            SqlTxt.AppendLine(" KAISYA_CD, ")
            SqlTxt.AppendLine(" SEQSK_CD, ")
            SqlTxt.AppendLine(" TOKSK_CD, ")
            SqlTxt.AppendLine(" SETL_YMD, ")
            SqlTxt.AppendLine(" MON_SIMYMD, ")
            SqlTxt.AppendLine(" DEN_YMD, ")
            SqlTxt.AppendLine(" JIGYOU_CD, ")
            SqlTxt.AppendLine(" DEN_BNR_CD, ")
            SqlTxt.AppendLine(" DATA_NO, ")
            SqlTxt.AppendLine(" DENKU_CD, ")
            SqlTxt.AppendLine(" SIME_TYPE, ")
            SqlTxt.AppendLine(" ZEIOFF, ")
            SqlTxt.AppendLine(" ZEI, ")
            SqlTxt.AppendLine(" IKKATUZEI, ")
            SqlTxt.AppendLine(" KEIJO_FL, ")
            SqlTxt.AppendLine(" MNT_PG_ID, ")
            SqlTxt.AppendLine(" MNT_PC_NM, ")
            SqlTxt.AppendLine(" TRK_YMD, ")
            SqlTxt.AppendLine(" MNT_YMD, ")
            SqlTxt.AppendLine(" INPMAN ")
            SqlTxt.AppendLine(") ")
            SqlTxt.AppendLine("SELECT ")
            SqlTxt.AppendLine(" D71.KAISYA_CD, ")
            SqlTxt.AppendLine(" D71.SEQSK_CD, ")
            ' Customer columns come from the payment header itself, so the offset row belongs to
            ' the payment's own TOKSK_CD.
            SqlTxt.AppendLine(" D71.TOKSK_CD, ")
            SqlTxt.AppendLine(" D71.SETL_YMD, ")
            SqlTxt.AppendLine(" D71.MON_SIMYMD, ")
            SqlTxt.AppendLine(" D71.DEN_YMD, ")
            SqlTxt.AppendLine(" D71.JIGYOU_CD, ")
            SqlTxt.AppendLine(" '6', ")
            SqlTxt.AppendLine(" D71.DATA_NO, ")
            ' The offset row uses the fixed code '630' with category '6'.
            SqlTxt.AppendLine(" '630', ")
            SqlTxt.AppendLine(" D71.SIME_TYPE, ")
            ' Reads back this payment's '631' rows and stores their total with the opposite sign.
            ' Example: '631' rows of 3000 and 2000 give one '630' row of -5000.
            SqlTxt.AppendLine(" (SUM(R11.ZEIOFF) * -1) AS ZEIOFF, ")
            SqlTxt.AppendLine(" 0 AS ZEI, ")
            SqlTxt.AppendLine(" 0 AS IKKATUZEI, ")
            SqlTxt.AppendLine(" " & FKDef.genmKeijoFl.Zumi & " AS KEIJO_FL, ")
            SqlTxt.AppendLine(" " & "'C22'" & ", ")
            SqlTxt.AppendLine(" N'" & gstrTanmatuName & "', ")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "' AS TRK_YMD, ")
            SqlTxt.AppendLine(" '" & SqlEsc(PI_MntYmd) & "' AS MNT_YMD, ")
            SqlTxt.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
            SqlTxt.AppendLine("FROM ")
            SqlTxt.AppendLine(" D71_NYUKN_HD AS D71 ")
            ' Inner join to R11: when no '631' rows exist for the payment, nothing is inserted and
            ' the call still succeeds.
            SqlTxt.AppendLine(" INNER JOIN R11_URINYUKN AS R11 ON ")
            SqlTxt.AppendLine("  (D71.KAISYA_CD = R11.KAISYA_CD AND ")
            SqlTxt.AppendLine("   R11.DEN_BNR_CD = '6' AND ")
            SqlTxt.AppendLine("   D71.DATA_NO = R11.DATA_NO AND ")
            SqlTxt.AppendLine("   R11.DENKU_CD = '631') ")
            SqlTxt.AppendLine("WHERE ")
            SqlTxt.AppendLine(" D71.DATA_NO = " & PI_DataNo & " AND ")
            SqlTxt.AppendLine(" D71.KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")
            SqlTxt.AppendLine("GROUP BY ")
            SqlTxt.AppendLine(" D71.KAISYA_CD, ")
            SqlTxt.AppendLine(" D71.SEQSK_CD, ")
            SqlTxt.AppendLine(" D71.TOKSK_CD, ")
            SqlTxt.AppendLine(" D71.SETL_YMD, ")
            SqlTxt.AppendLine(" D71.MON_SIMYMD, ")
            SqlTxt.AppendLine(" D71.DEN_YMD, ")
            SqlTxt.AppendLine(" D71.SIME_TYPE, ")
            SqlTxt.AppendLine(" D71.JIGYOU_CD, ")
            SqlTxt.AppendLine(" D71.DATA_NO ")

            ' Zero inserted rows returns Ok like the other summary inserts.
            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "]　伝区コード[630])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "]　伝区コード[630])"

                    GoTo PROC_EXIT
                Case Else           '失敗        
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_DataNo & "]　伝区コード[630])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 得意先売上入金累計テーブルの削除(売掛金⇔前受金振替処理時用)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_NyuknDataNo">  (IN)     入金データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_R11_URINYUKN_UrikakekinFurikae(ByVal PI_KaisyaCd As String,
                                        ByVal PI_NyuknDataNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Undoes both transfer inserts together; the slip's ordinary summary rows with other
            ' DENKU_CD values stay.
            SqlTxt.AppendLine("DELETE FROM R11_URINYUKN ")
            SqlTxt.AppendLine("WHERE ")
            SqlTxt.AppendLine(" DEN_BNR_CD = '" & "6" & "' AND ")                       '伝票分類
            SqlTxt.AppendLine(" DATA_NO = " & PI_NyuknDataNo & " AND ")                 '入金データ番号
            ' Only the '630' and '631' rows of this payment are removed.
            SqlTxt.AppendLine(" DENKU_CD IN ('630', '631') AND ")
            SqlTxt.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")

            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード['630', '631'])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。" & vbNewLine & _
                                "(得意先売上入金累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード['630', '631'])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region

#Region "得意先請求累計処理(売掛金⇔前受金振替処理用)"
    ''' <summary>
    ''' 得意先請求累計テーブルの削除(売掛金⇔前受金振替処理時用)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)     会社コード</param>
    ''' <param name="PI_NyuknDataNo">  (IN)     入金データNo</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_R12_SEIQ_UrikakekinFurikae(ByVal PI_KaisyaCd As String,
                                         ByVal PI_NyuknDataNo As Integer,
                                         ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255
        Dim ret As Com01Def.Com01Err
        Dim reccnt As Integer
        Dim SqlTxt As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""
            SqlTxt.Length = 0

            ' Same filter as the R11 transfer delete, applied to the billing summary.
            SqlTxt.AppendLine("DELETE FROM R12_SEIQ ")
            SqlTxt.AppendLine("WHERE ")
            SqlTxt.AppendLine(" DEN_BNR_CD = '" & "6" & "' AND ")                       '伝票分類
            SqlTxt.AppendLine(" DATA_NO = " & PI_NyuknDataNo & " AND ")                 '入金データ番号 
            ' Only the '630' and '631' rows of this payment are removed; zero rows is success.
            SqlTxt.AppendLine(" DENKU_CD IN ('630', '631') AND ")
            SqlTxt.AppendLine(" KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' ")
            ret = m_Com01.RunSql(SqlTxt.ToString, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード['630', '631'])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。" & vbNewLine & _
                                "(得意先請求累計　入金データNo[" & PI_NyuknDataNo & "]　伝区コード['630', '631'])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function
#End Region

#Region "売上消込データ"
    ''' <summary>
    ''' 売上消込データの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_UriDataNo">  (IN)      売上データ番号</param>
    ''' <param name="PI_UriMeiSeq">  (IN)      売上明細SEQ</param>
    ''' <param name="PI_UriGyoSyuFl">  (IN)      売上行種類フラグ</param>
    ''' <param name="PI_NykDataNo">  (IN)      入金データ番号</param>
    ''' <param name="PI_KesiKin">  (IN)      消込金額</param>
    ''' <param name="PI_MntYmd">  (IN)      更新年月日</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D16_URI_KESI(ByVal PI_KaisyaCd As String,
                                        ByVal PI_UriDataNo As Integer,
                                        ByVal PI_UriMeiSeq As Integer,
                                        ByVal PI_UriGyoSyuFl As genmGyoSyuFl,
                                        ByVal PI_NykDataNo As Integer,
                                        ByVal PI_KesiKin As Decimal,
                                        ByVal PI_MntYmd As String,
                           ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer

            Dim SqlTxt As String

            SqlTxt = ""
            ' D16's DATA_NO column holds the sales slip number; the payment goes in NYUKN_DATA_NO,
            ' the column DeleteOneDenpyo filters on.
            SqlTxt = SqlTxt & "INSERT INTO D16_URI_KESI ("
            SqlTxt = SqlTxt & " KAISYA_CD, "        '会社コード 
            SqlTxt = SqlTxt & " DATA_NO, "          'データ番号 
            SqlTxt = SqlTxt & " MEI_SEQ, "          '明細SEQ 
            SqlTxt = SqlTxt & " GYO_SYU_FL, "       '行種類フラグ
            SqlTxt = SqlTxt & " NYUKN_DATA_NO, "    '入金データ番号
            SqlTxt = SqlTxt & " KESI_KIN, "         '消込金額
            SqlTxt = SqlTxt & " TRK_YMD, "          '登録年月日
            SqlTxt = SqlTxt & " MNT_YMD, "          '更新年月日
            SqlTxt = SqlTxt & " CHG_YMD, "          '変更年月日
            SqlTxt = SqlTxt & " INPMAN "            '入力者 
            SqlTxt = SqlTxt & ") VALUES ("

            SqlTxt = SqlTxt & " '" & SqlEsc(PI_KaisyaCd) & "', "
            ' The sales line is identified by DATA_NO, MEI_SEQ and GYO_SYU_FL; PI_UriGyoSyuFl is
            ' concatenated as its numeric enum value.
            SqlTxt = SqlTxt & " " & PI_UriDataNo & ", "
            SqlTxt = SqlTxt & " " & PI_UriMeiSeq & ", "
            SqlTxt = SqlTxt & " " & PI_UriGyoSyuFl & ", "
            SqlTxt = SqlTxt & " " & PI_NykDataNo & ", "
            SqlTxt = SqlTxt & " " & PI_KesiKin & ", "
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "', "          '登録年月日(売上データと異なる年月日になるケースがある)
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "', "          '更新年月日
            SqlTxt = SqlTxt & " '" & SqlEsc(PI_MntYmd) & "', "          '変更年月日
            ' INPMAN is the current user from gstrInpMan rather than a value passed in.
            SqlTxt = SqlTxt & " '" & gstrInpMan & "' "          '入力者
            SqlTxt = SqlTxt & ")"

            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                    "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    GoTo PROC_EXIT

                Case Com01Def.Com01Err.PrKeyErr     '追加時主キー重複(排他制御により)
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"

                    GoTo PROC_EXIT
                Case Else           '失敗        
                    PO_ErrMsg = "売上消込データの追加に失敗しました。" & vbNewLine & _
                                "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 請求先得意先マスタのＵＰＤＡＴＥ処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_SeqskCd">  (IN)      請求先コード</param>
    ''' <param name="PI_SimeYmd">  (IN)      請求締年月日</param>
    ''' <param name="PI_MntYmd">  (IN)      変更年月日</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Private Function Update_M32_TOKSK(ByVal PI_KaisyaCd As String,
                                        ByVal PI_SeqskCd As String,
                                        ByVal PI_SimeYmd As String,
                                        ByVal PI_MntYmd As String,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer
            '請求先得意先マスタを更新する
            Dim SqlTxt As String

            SqlTxt = ""
            ' Raises SIME_GO_HENKO_FL on the billing customer's master row; called after
            ' Lock_M32_TOKSK inside the slip's transaction.
            SqlTxt = SqlTxt & "UPDATE M32_TOKSK SET "
            SqlTxt = SqlTxt & " SIME_GO_HENKO_FL = 1 "  '締後変更フラグをON

            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " SEQSK_CD = '" & SqlEsc(PI_SeqskCd) & "' AND "        '請求先コード
            ' Only rows whose SEIQ_SIM_YMD equals the slip's closing date change; if the master's
            ' closing date differs, no row changes and the call still succeeds.
            SqlTxt = SqlTxt & " SEIQ_SIM_YMD = '" & SqlEsc(PI_SimeYmd) & "' AND "        '請求締年月日
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "      '会社コード

            ' The row count is not examined, so matching nothing is not an error.
            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。" & vbNewLine & _
                                "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 売上消込データの更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_UriDataNo">  (IN)      売上データ番号</param>
    ''' <param name="PI_UriMeiSeq">  (IN)      売上明細SEQ</param>
    ''' <param name="PI_UriGyoSyuFl">  (IN)      売上行種類フラグ</param>
    ''' <param name="PI_NykDataNo">  (IN)      入金データ番号</param>
    ''' <param name="PI_KesiKin">  (IN)      消込金額</param>
    ''' <param name="PI_MntYmd">  (IN)      更新年月日</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D16_URI_KESI(ByVal PI_KaisyaCd As String,
                                        ByVal PI_UriDataNo As Integer,
                                        ByVal PI_UriMeiSeq As Integer,
                                        ByVal PI_UriGyoSyuFl As genmGyoSyuFl,
                                        ByVal PI_NykDataNo As Integer,
                                        ByVal PI_KesiKin As Decimal,
                                        ByVal PI_MntYmd As String,
                                        ByRef PO_ErrMsg As String) As Integer


        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer

            Dim SqlTxt As String

            SqlTxt = ""
            ' Changes only the amount and audit columns of one allocation; the five WHERE columns
            ' identify it.
            SqlTxt = SqlTxt & "UPDATE D16_URI_KESI "
            SqlTxt = SqlTxt & "SET "
            ' PI_KesiKin is concatenated as a literal; CNTER is incremented in SQL.
            SqlTxt = SqlTxt & " KESI_KIN = " & PI_KesiKin & ", "                    '消込金額
            SqlTxt = SqlTxt & " MNT_YMD = '" & SqlEsc(PI_MntYmd) & "', "                  '更新年月日
            SqlTxt = SqlTxt & " CHG_YMD = '" & SqlEsc(PI_MntYmd) & "', "                  '変更年月日
            SqlTxt = SqlTxt & " INPMAN = '" & gstrInpMan & "', "          '入力者
            SqlTxt = SqlTxt & " CNTER = CNTER + 1 "                               'カウンター

            '更新対象のキー
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_UriDataNo & " AND "                '売上データNo.
            SqlTxt = SqlTxt & " MEI_SEQ = " & PI_UriMeiSeq & " AND "                '明細SEQ
            SqlTxt = SqlTxt & " GYO_SYU_FL = " & PI_UriGyoSyuFl & " AND "           '行種類フラグ
            SqlTxt = SqlTxt & " NYUKN_DATA_NO = " & PI_NykDataNo & " AND "          '入金データNo
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "         '会社コード

            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    ' Unlike the other update methods, zero affected rows returns -150, the same
                    ' code the lock methods use for a row deleted elsewhere.
                    If reccnt <> 0 Then
                        '成功
                        rtn = 0
                    Else
                        '更新データがない
                        rtn = -150
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine & _
                                    "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　売上行種類フラグ[" & PI_UriGyoSyuFl & "]　入金データNo[" & PI_NykDataNo & "])"

                        GoTo PROC_EXIT
                    End If

                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　売上行種類フラグ[" & PI_UriGyoSyuFl & "]　入金データNo[" & PI_NykDataNo & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "売上消込データの更新に失敗しました。" & vbNewLine & _
                                "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　売上行種類フラグ[" & PI_UriGyoSyuFl & "]　入金データNo[" & PI_NykDataNo & "])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 売上消込データの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_UriDataNo">  (IN)      売上データ番号</param>
    ''' <param name="PI_UriMeiSeq">  (IN)      売上明細SEQ</param>
    ''' <param name="PI_UriGyoSyuFl">  (IN)      売上行種類フラグ</param>
    ''' <param name="PI_NykDataNo">  (IN)      入金データ番号</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String,
                                        ByVal PI_UriDataNo As Integer,
                                        ByVal PI_UriMeiSeq As Integer,
                                        ByVal PI_UriGyoSyuFl As genmGyoSyuFl,
                                        ByVal PI_NykDataNo As Integer,
                           ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer

            Dim SqlTxt As String

            SqlTxt = ""
            ' All five key columns must match, so one allocation of one sales line to one payment
            ' is removed.
            SqlTxt = SqlTxt & "DELETE FROM D16_URI_KESI "
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " DATA_NO = " & PI_UriDataNo & " AND "                '売上データNo.
            SqlTxt = SqlTxt & " MEI_SEQ = " & PI_UriMeiSeq & " AND "                '明細SEQ
            SqlTxt = SqlTxt & " GYO_SYU_FL = " & PI_UriGyoSyuFl & " AND "           '行種類フラグ
            SqlTxt = SqlTxt & " NYUKN_DATA_NO = " & PI_NykDataNo & " AND "          '入金データNo
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "                 '会社コード

            ' Zero deleted rows is success, so removing an allocation that no longer exists is not
            ' an error.
            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                        "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　売上行種類フラグ[" & PI_UriGyoSyuFl & "]　入金データNo[" & PI_NykDataNo & "])"
                    GoTo PROC_EXIT

                Case Else           '失敗
                    PO_ErrMsg = "売上消込データの更新に失敗しました。" & vbNewLine & _
                         "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　売上行種類フラグ[" & PI_UriGyoSyuFl & "]　入金データNo[" & PI_NykDataNo & "])"
                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

    ''' <summary>
    ''' 売上消込データの削除(入金データNo指定版)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">  (IN)      会社コード</param>
    ''' <param name="PI_NykDataNo">  (IN)      入金データ番号</param>
    ''' <param name="PO_ErrMsg">  (OUT)     エラーメッセージ</param>
    ''' <returns>   0:    終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String,
                                        ByVal PI_NykDataNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim ret As Com01Def.Com01Err
            Dim reccnt As Integer

            Dim SqlTxt As String

            SqlTxt = ""
            ' Removes every allocation row of one payment regardless of sales slip;
            ' DeleteOneDenpyo calls this form.
            SqlTxt = SqlTxt & "DELETE FROM D16_URI_KESI "
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " NYUKN_DATA_NO = " & PI_NykDataNo & " AND "          '入金データNo
            SqlTxt = SqlTxt & " KAISYA_CD = '" & SqlEsc(PI_KaisyaCd) & "' "                 '会社コード

            ' Zero deleted rows is success, which covers a payment that was never allocated.
            ret = m_Com01.RunSql(SqlTxt, reccnt)

            Select Case ret
                Case Com01Def.Com01Err.Ok           '成功
                    rtn = 0
                Case Com01Def.Com01Err.LockErr      'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"

                    PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                    "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"

                    GoTo PROC_EXIT

                Case Else           '失敗

                    PO_ErrMsg = "売上消込データの更新に失敗しました。"

                    PO_ErrMsg = PO_ErrMsg & vbNewLine & _
                    "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"

                    GoTo PROC_EXIT
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try
PROC_EXIT:
        Return rtn

    End Function

#End Region


#Region "構造体"
    ''' <summary>
    ''' Carries one slip between the readers, the screens and the writers: header columns, looked-up
    ''' names, the two counters for the lock checks and the body list. It is a value type whose Bd
    ''' field is a reference, so plain copies share one body list until Clone or Initialize gives
    ''' them a new one.
    ''' </summary>
    Public Structure gtypNykHd                  '入金データヘッダ取得情報格納用
        Dim KAISYA_CD As String         '会社コード 
        ''' <summary>
        ''' Zero until InsertOneDenpyo fills it from numbering; for a stored slip it is the key used
        ''' by every write.
        ''' </summary>
        Dim DATA_NO As Integer          'データ番号 

        Dim SETL_YMD As String          '受渡日(精算日)
        Dim MON_SIMYMD As String        '月締年月日
        Dim DEN_YMD As String           '伝票日付
        Dim DEN_NO As Integer           '伝票番号
        Dim FURI_OYA_DATA_NO As Integer '振込親データNo.
        Dim SEQSK_CD As String          '請求先コード
        Dim TOKSK_CD As String          '得意先コード
        Dim TAN_CD As String            '担当者コード
        Dim BUKA_CD As String           '部課コード
        Dim JIGYOU_CD As String         '事業所コード
        Dim SIME_YMD As String          '請求締年月日
        Dim SIME_TYPE As genmSimeType   '締処理区分(0:末,1:X,2:都度,3:繰越専用)
        Dim TEKI_CD As String           '摘要コード
        Dim TEKI_NM As String           '摘要名
        Dim CHECK_FL As Integer         'チェックフラグ
        Dim DENH_FL As Integer          '伝票発行フラグ
        Dim TENSO_FL As genmTensoFl     '転送フラグ(0:未処理,1:移送済)
        Dim IMPORT_FL As genmNyuImportFl   'インポートフラグ（0:未処理 1:処理済)

        Dim TOTAL_KIN As Decimal        '合計金額

        Dim TRK_YMD As String           '登録年月日
        Dim MNT_YMD As String           '更新年月日
        Dim CHG_YMD As String           '変更年月日
        Dim INPMAN As String            '入力者

        ''' <summary>
        ''' -1 after Initialize, which makes Lock_D71_NYUKN_HD skip its counter check; a read sets
        ''' the stored value.
        ''' </summary>
        Dim CNTER As Integer            'カウンター

        ''' <summary>
        ''' Master counter read with the slip; -1 makes Lock_M32_TOKSK skip its comparison.
        ''' </summary>
        Dim M32S_CNTER As Integer       '得意先マスタのカウンター

        ''' <summary>
        ''' Entries are in query order, LINE_NO ascending by default; the writers walk it by index.
        ''' </summary>
        Dim Bd As List(Of gtypNykBd)    '入金データボディ取得情報格納用
        ''' <summary>
        ''' Read by WriteFromList to choose insert, update or delete; Skip leaves the slip alone.
        ''' </summary>
        Dim KousinSiji As enmKouSiji    '更新指示

        Dim SEQSK_NM1 As String         '請求先名1
        Dim SEQSK_NM2 As String         '請求先名2
        Dim SEQSK_RM As String          '請求先名略名
        Dim NYUKIN_GRP_KBN As String    '入金別集計グループ区分
        Dim TAN_RM As String            '担当者略名
        Dim JIGYOU_RM As String         '事業所略名

        Dim INPMAN_RM As String         '入力者の名称

        Dim Max_MEI_SEQ As Integer      '採番した明細のSEQ最大値（削除する場合に必要）

        ''' <summary>
        ''' Defaults: strings empty, numbers 0, counters -1, SIME_TYPE Tuki, TENSO_FL Mi, KousinSiji
        ''' Skip and a new empty Bd list.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = 0
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            DEN_NO = 0
            FURI_OYA_DATA_NO = 0
            SEQSK_CD = ""
            TOKSK_CD = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            SIME_YMD = ""
            SIME_TYPE = genmSimeType.Tuki
            TEKI_CD = ""
            TEKI_NM = ""
            CHECK_FL = 0
            DENH_FL = 0
            TENSO_FL = genmTensoFl.Mi
            IMPORT_FL = genmNyuImportFl.none
            TOTAL_KIN = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1

            M32S_CNTER = -1
            ' A new list rather than clearing the existing one, so structs that were copies of
            ' this one keep their bodies.
            Bd = New List(Of gtypNykBd)
            Bd.Clear()
            KousinSiji = enmKouSiji.Skip

            SEQSK_NM1 = ""
            SEQSK_NM2 = ""
            SEQSK_RM = ""
            NYUKIN_GRP_KBN = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""

            Max_MEI_SEQ = 0

        End Sub

        ''' <summary>
        ''' ディープコピーを行う(Clone)
        ''' </summary>
        ''' <returns>クローン化されたオブジェクト</returns>
        ''' <remarks></remarks>
        Public Function Clone() As gtypNykHd
            '自身のオブジェクトを複製（シャローコピー）し、明細リストも複製する
            Dim WW_Struct As gtypNykHd = CType(MemberwiseClone(), gtypNykHd)

            'フィールドがオブジェクトの場合も複製する
            Dim W_Bd As New List(Of gtypNykBd)
            Dim W_Bd2 As New List(Of gtypNykBd)

            ' MemberwiseClone copied the fields including the Bd reference, so two new lists are
            ' filled with clones of each body: one for the copy and one for this struct.
            For i As Integer = 0 To Bd.Count - 1
                W_Bd.Add(Bd(i).Clone)
                W_Bd2.Add(Bd(i).Clone)
            Next
            ' This struct's own Bd is replaced too, so after Clone the source and the copy share
            ' no list with each other or with any earlier copy that still holds the old list.
            Bd = W_Bd
            WW_Struct.Bd = W_Bd2

            Return WW_Struct
        End Function


    End Structure

    ''' <summary>
    ''' One body line: stored columns, the lookup names from the LEFT JOINs, the per-line KousinSiji
    ''' and the screen-only DelChk travel together.
    ''' </summary>
    Public Structure gtypNykBd               '入金データボディ取得情報格納用
        ''' <summary>
        ''' Read only by the header insert and update, which leave a checked line out of TOTAL_KIN
        ''' and LINE_CNT; the body writers decide by KousinSiji alone.
        ''' </summary>
        Dim DelChk As Boolean       '削除チェックマーク(画面上のみの情報)

        Dim MEI_SEQ As Integer      '明細SEQ
        Dim LINE_NO As Integer      '行番号
        Dim DENKU_CD As String      '伝区コード
        Dim KIN As Decimal          '金額
        Dim ZEIOFF As Decimal       '課税金額
        Dim ZEI As Decimal          '内税
        Dim KAZEI_CD As String      '課税コード
        Dim ZEIRIT As Integer       '税率
        Dim TEG_NO As String        '手形番号
        Dim FUR_YMD As String       '振込日
        Dim TEG_YMD As String       '手形期日
        Dim KOZA_CD As String       '口座コード
        Dim BIKOU As String         '備考
        Dim SIRSK_CD As String      '仕入先コード
        Dim CHECK_MK As Integer
        Dim TRK_YMD As String       '登録年月日
        Dim MNT_YMD As String       '更新年月日
        Dim CHG_YMD As String       '変更年月日
        Dim INPMAN As String        '入力者
        ''' <summary>
        ''' -1 after Initialize; no body counter check is made in this class.
        ''' </summary>
        Dim CNTER As Integer        'カウンター

        ''' <summary>
        ''' Chooses insert, update or delete in UpdateOneDenpyo; InsertOneDenpyo writes only lines
        ''' marked Add.
        ''' </summary>
        Dim KousinSiji As enmKouSiji    '更新指示

        Dim DENKU_RM As String          '伝区マスタ.伝区略名
        Dim KOZA_NM As String           '口座マスタ.口座名
        Dim KOZA_SYU As genmKozaSyu     '口座マスタ.口座種類
        Dim SIRSK_RM As String          '仕入先マスタ.仕入先略名

        ''' <summary>
        ''' Same default pattern as the header, with KOZA_SYU set to 0 instead of a named enum
        ''' member.
        ''' </summary>
        Public Sub Initialize()
            DelChk = False

            MEI_SEQ = 0
            LINE_NO = 0
            DENKU_CD = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            KAZEI_CD = ""
            ZEIRIT = 0
            TEG_NO = ""
            FUR_YMD = ""
            TEG_YMD = ""
            KOZA_CD = ""
            BIKOU = ""
            SIRSK_CD = ""
            CHECK_MK = 0
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            CNTER = -1

            KousinSiji = enmKouSiji.Skip

            DENKU_RM = ""
            KOZA_NM = ""
            KOZA_SYU = 0
            SIRSK_RM = ""
        End Sub

        ''' <summary>
        ''' コピーを行う(Clone)
        ''' </summary>
        ''' <returns>クローン化されたオブジェクト</returns>
        ''' <remarks></remarks>
        Public Function Clone() As gtypNykBd
            '自身のオブジェクトを複製（シャローコピー）する
            Return CType(MemberwiseClone(), gtypNykBd)
        End Function

    End Structure

    ''' <summary>
    ''' Filters read by MakeSqlRead; 0 or an empty string means the filter is not applied, and all
    ''' filters combine with AND.
    ''' </summary>
    Public Structure gtypSearch
        Dim DataNo_Fr As Integer            '入金データ番号自
        Dim DataNo_To As Integer            '入金データ番号至
        ''' <summary>
        ''' Held as text so that numeric and non-numeric slip numbers can both be entered;
        ''' MakeSqlRead compares numeric text as a number.
        ''' </summary>
        Dim DenNo_Fr As String             '伝票番号(自)
        Dim DenNo_To As String              '伝票番号(至)
        Dim FuriOyaDataNo As Integer        '振込親データNo
        Dim TokskCd As String               '得意先コード
        Dim TanCd As String                 '担当コード
        Dim DenYmd_Fr As String             '伝票日付(自)
        Dim DenYmd_To As String             '伝票日付(至)
        Dim Inpman As String                '入力者   

        ''' <summary>
        ''' Text; numeric input becomes an exact decimal comparison on TOTAL_KIN.
        ''' </summary>
        Dim TotalKin As String              '合計金額

        ''' <summary>
        ''' Empty keeps the default DATA_NO, LINE_NO order that GetDenpyoLst's grouping needs; any
        ''' other value must pass the pattern check in MakeSqlRead.
        ''' </summary>
        Dim OrderBy As String               '並べ替え

        ''' <summary>
        ''' Clears every filter; with all of them empty MakeSqlRead returns every slip of the
        ''' company.
        ''' </summary>
        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            DenNo_Fr = ""
            DenNo_To = ""
            FuriOyaDataNo = 0
            TokskCd = ""
            TanCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            Inpman = ""
            TotalKin = ""
            OrderBy = ""
        End Sub

    End Structure


#End Region

#Region "採番"
    ''' <summary>
    ''' Receives FK01_GetSaiban's outputs for one insert; it lives only for the duration of
    ''' InsertOneDenpyo.
    ''' </summary>
    Private Structure typSaiban
        Dim DATA_NO As Integer
        ''' <summary>
        ''' Decides whether the numbered DEN_NO replaces the one already in the struct: for Nyuryoku
        ''' the struct's value is kept.
        ''' </summary>
        Dim SAIBANHOU As genmSaibanHou
        Dim DEN_NO As Integer
        Dim MIN_NO As Integer
        ''' <summary>
        ''' Upper end of the numbering range; 0 turns off the near-limit warning, and otherwise
        ''' fewer than 50,000,000 remaining numbers triggers it.
        ''' </summary>
        Dim MAX_NO As Integer
    End Structure

#End Region

End Class
