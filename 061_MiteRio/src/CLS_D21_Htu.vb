' Reads, writes and deletes order slips kept as one header row in D21_HTU_HD plus body lines in
' D22_HTU_BD, and rebuilds a slip's tax adjustment lines before it is saved. Reads turn the shared
' m_Joken filter into one joined SELECT in MakeSqlRead, and SetToStructHd and SetToStructBd fold
' its rows into gtypHtuHd values with Bd lists. Writes follow the KousinSiji flag on each header
' and line: WriteFromList dispatches to InsertOneDenpyo, UpdateOneDenpyo or DeleteOneDenpyo, which
' run the per-table SQL helpers in a fixed order through m_Com01. Concurrent edits are caught by
' locking the header row and comparing its CNTER, which each header update raises by one.
Imports System.Text

Imports Carbon23.FKDef
Imports Carbon23.FK01
Imports Carbon23.FK22
Imports CARBON20

''' <summary>
''' 発注データクラス
''' </summary>
''' <remarks></remarks>
Public Class CLS_D21_Htu
    '----------------------------------------------------------------------------------------------------
    ' 定数
    '----------------------------------------------------------------------------------------------------
    Private Const C_CLASS_NAME As String = "CLS_D21_Htu"

    '----------------------------------------------------------------------------------------------------
    ' 変数
    '----------------------------------------------------------------------------------------------------
    Private m_Com01 As Com01

    '----------------------------------------------------------------------------------------------------
    ' パラメタ
    '----------------------------------------------------------------------------------------------------
    Public m_Joken As gtypSearch

    '----------------------------------------------------------------------------------------------------
    ' 採番伝票別構造体
    '----------------------------------------------------------------------------------------------------
    Private Structure typSaiban
        ''' <summary>
        ''' Receives what FK01_GetSaiban_JyuHtu hands back through its ByRef arguments in
        ''' InsertOneDenpyo and UpdateOneDenpyo. DATA_NO becomes the header's HDATA_NO, DEN_NO
        ''' becomes HTU_NO when a new slip number is requested, and MAX_NO drives the warning about
        ''' the remaining numbering range. A new local of this type starts with every field at zero.
        ''' </summary>
        Public DATA_NO As Integer
        Public SAIBANHOU As genmSaibanHou
        Public DEN_NO As Integer
        Public MIN_NO As Integer
        Public MAX_NO As Integer
    End Structure

    '----------------------------------------------------------------------------------------------------
    ' 更新指示区分
    '----------------------------------------------------------------------------------------------------
    Public Enum enmKouSiji
        ''' <summary>
        ''' The flag on gtypHtuHd and gtypHtuBd that tells the write methods what to do with a
        ''' record. WriteFromList reads it on headers; InsertOneDenpyo writes only Add lines, while
        ''' UpdateOneDenpyo inserts Add lines, rewrites Upd lines and physically deletes Del lines
        ''' by HMEI_SEQ.
        ''' </summary>
        Del = -1                    ' 削除
        ''' <summary>
        ''' Both Initialize methods set Skip, and no Select Case in the write methods has a branch
        ''' for it, so a record nobody flagged is passed over everywhere.
        ''' </summary>
        Skip = 0                    ' 処理をスキップ
        Add = 1                     ' 追加
        Upd = 2                     ' 更新
    End Enum

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="PI_Com01">[I]  Com01クラス</param>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Com01クラスをチェック
        If PI_Com01 Is Nothing Then
            ' A Nothing connection would only show up later as a NullReferenceException in the
            ' first query, so construction fails at once with a message naming the parameter.
            Throw New Exception("CLS_D21_Htu初期化エラー  PI_Com01がNothingです")
        Else
            ' Every query, transaction and statement of this class runs on this one Com01
            ' instance, so a caller that passes PI_CanCommit False and manages the transaction
            ' itself has to use the same instance. The constructor then resets m_Joken, which sets
            ' HtuState to -1; left at the structure default 0 it would filter on HTU_STATE = 0.
            m_Com01 = PI_Com01                  ' Com01クラス
        End If

        ' パラメタクリア
        m_Joken.Initialize()

    End Sub

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データを読込む
    ''' </summary>
    ''' <param name="PI_DataNo">      [I]  取込む発注のデータNo</param>
    ''' <param name="PO_Struct">      [O]  該当データを設定する構造体</param>
    ''' <param name="PO_ErrMsg">      [O]  エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">   [I]  省略可。True:ヘッダ情報のみ取得</param>
    ''' <returns>0:正常、0以外:ユーザーキャンセルもしくはエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypHtuHd, ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        ' Every early Exit Function leaves -255, so it covers query failures and caught exceptions
        ' alike; 0 and 15 are the only other results.
        GetOneDenpyo = -255

        Try
            PO_ErrMsg = ""

            ' パラメタ設定
            With m_Joken
                ' Resetting m_Joken throws away any filter and OrderBy the caller left on the
                ' shared field, so after this call m_Joken holds only this HDATA_NO range, and a
                ' later GetDenpyoLst without new filters reads this same slip again.
                .Initialize()
                ' Equal From and To make MakeSqlRead emit HDATA_NO >= n AND HDATA_NO <= n, which
                ' selects one slip; a PI_DataNo of 0 adds no HDATA_NO condition at all, since both
                ' range tests skip zero.
                .HDataNo_Fr = PI_DataNo
                .HDataNo_To = PI_DataNo
            End With

            ' SQL文生成
            strSQL = MakeSqlRead(PI_GetHdOnly)

            ' データリーダーオープン
            ds = New DataSet
            ' Only Ok continues. Inv returns 15 with PO_ErrMsg still empty and PO_Struct
            ' untouched, while every other result sets the message and returns -255.
            Select Case m_Com01.ExecuteAdapter(strSQL, ds)
                Case Com01Err.Ok
                    ' ok
                Case Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                    Exit Function       ' 異常終了(戻り値=-255)
            End Select

            ' Header columns repeat on every joined row, so the first row alone supplies them;
            ' SetToStructHd re-initialises PO_Struct, replacing any Bd list the caller passed in.
            ' If the table comes back with no rows, Rows(0) throws and the Catch returns -255 with
            ' the exception text.
            With ds.Tables(0)
                ' ヘッダー情報（HD）を取得
                SetToStructHd(.Rows(0), PO_Struct)
                ' ボディー情報（BD）を取得
                If PI_GetHdOnly = False Then
                    ' With bodies requested each row is one D22_HTU_BD line, in HB.LINE_NO order
                    ' because the Initialize above cleared any custom OrderBy, so Bd is filled in
                    ' line order and Max_HMEI_SEQ ends as the largest HMEI_SEQ seen.
                    For ii As Integer = 0 To .Rows.Count - 1
                        SetToStructBd(.Rows(ii), PO_Struct)
                    Next
                End If
            End With

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            ' GetFrame(0) of a stack trace taken here is this method's own frame, so the message
            ' carries the exception text, then this class's type name and the method name; the
            ' same pattern in every method below names the method that caught the exception.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            ' The inner Try keeps an exception raised while disposing from escaping the function;
            ' ds is still Nothing only when the failure happened before New DataSet.
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データを読込む
    ''' </summary>
    ''' <param name="PO_DataList">    [O]  該当データを設定するリスト</param>
    ''' <param name="PO_ErrMsg">      [O]  エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">   [I]  省略可。True:ヘッダー情報のみ取得</param>
    ''' <returns>0:正常、0以外:ユーザーキャンセルもしくはエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypHtuHd), ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        ' preHd holds the slip currently being assembled. It is a structure, so Add stores a copy,
        ' and the next SetToStructHd gives preHd a new Bd list through Initialize, which leaves
        ' the stored copy's lines intact.
        Dim preHd As New gtypHtuHd
        GetDenpyoLst = -255

        Try
            PO_ErrMsg = ""

            ' A Nothing list is not created here; the call returns -255 with a message. A supplied
            ' list is emptied first, so entries from an earlier read never remain in it.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Exit Function           ' 異常終了(戻り値=-255)
            Else
                PO_DataList.Clear()
            End If

            ' SQL文生成
            strSQL = MakeSqlRead(PI_GetHdOnly)

            ' データリーダーオープン
            ds = New DataSet
            ' Unlike GetOneDenpyo this method does not touch m_Joken, so the result is exactly
            ' what the filters and OrderBy the caller set on m_Joken select; the Ok, Inv and other
            ' results are handled the same way as there.
            Select Case m_Com01.ExecuteAdapter(strSQL, ds)
                Case Com01Err.Ok
                    ' ok
                Case Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                    Exit Function       ' 異常終了(戻り値=-255)
            End Select

            With ds.Tables(0)
                ' ヘッダー情報（HD）を取得
                SetToStructHd(.Rows(0), preHd)
                For ii As Integer = 0 To .Rows.Count - 1
                    ' Slips are split at each change of HDATA_NO, so all rows of one slip must be
                    ' adjacent; the default ORDER BY starts with HH.HDATA_NO, but a custom OrderBy
                    ' that interleaves slips splits one slip into several entries. Trace for rows
                    ' with HDATA_NO 5, 5, 7: row 0 loads slip 5, rows 0 and 1 add its two lines,
                    ' row 2 stores slip 5 and reloads preHd as slip 7, and the Add after the loop
                    ' stores slip 7.
                    If CInt(.Rows(ii)!HDATA_NO) <> preHd.HDATA_NO Then
                        ' 前のヘッダー情報を格納
                        PO_DataList.Add(preHd)
                        ' ヘッダー情報（HD）を取得
                        SetToStructHd(.Rows(ii), preHd)
                    End If
                    ' ボディー情報（BD）を取得
                    If PI_GetHdOnly = False Then
                        ' In header-only mode no Bd lines are filled; the loop is still needed so
                        ' that each change of HDATA_NO starts a new list entry.
                        SetToStructBd(.Rows(ii), preHd)
                    End If
                Next
                ' 最後のヘッダー情報を格納
                PO_DataList.Add(preHd)
            End With

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 読込用SQL文作成
    ''' </summary>
    ''' <param name="PI_GetHdOnly">    [I]  省略可。True:ヘッダー情報のみ取得</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        Dim sb As New StringBuilder()
        sb.Length = 0

        Dim strWhere As String

        ' Where文
        With m_Joken
            ' Each condition ends in " AND " and the KAISYA_CD clause closes the chain without
            ' one, so any subset of filters yields a well-formed WHERE body. A zero HDataNo, an
            ' empty string or an HtuState of -1 means no condition, which are exactly the values
            ' gtypSearch.Initialize sets.
            If .HDataNo_Fr <> 0 Then
                sb.AppendLine(" HH.HDATA_NO >= " & .HDataNo_Fr & " AND ")
            End If
            If .HDataNo_To <> 0 Then
                sb.AppendLine(" HH.HDATA_NO <= " & .HDataNo_To & " AND ")
            End If
            If .HtuNo_Fr <> "" Then
                ' HTU_NO is stored trimmed and right-aligned in nine characters (Insert_D21_HTU_HD
                ' pads it the same way), so padding the bounds makes a string range follow numeric
                ' order for digit strings of up to nine characters: "45" becomes seven spaces plus
                ' 45 and sorts below "123" padded to six spaces plus 123.
                sb.AppendLine(" HH.HTU_NO >= '" & Com06_ForSql(.HtuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .HtuNo_To <> "" Then
                sb.AppendLine(" HH.HTU_NO <= '" & Com06_ForSql(.HtuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If
            ' -1 stands for any state; every other integer, including 0, filters HTU_STATE for
            ' equality.
            If .HtuState <> -1 Then
                sb.AppendLine(" HH.HTU_STATE = " & .HtuState & " AND ")
            End If
            If .SihskCd <> "" Then
                sb.AppendLine(" HH.SIHSK_CD = '" & Com06_ForSql(.SihskCd, False) & "' AND ")
            End If
            If .SirskCd <> "" Then
                sb.AppendLine(" HH.SIRSK_CD = '" & Com06_ForSql(.SirskCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                sb.AppendLine(" HH.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .DenYmd_Fr <> "" Then
                sb.AppendLine(" HH.DEN_YMD >= '" & Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                sb.AppendLine(" HH.DEN_YMD <= '" & Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If
            If .Inpman <> "" Then
                sb.AppendLine(" HH.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If
            ' The company code from gstrKaiCd is applied to the header here and to every joined
            ' table below except the KH lookup, so rows of other companies stay out of the result
            ' even when no other filter is set.
            sb.AppendLine(" HH.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Where文
            strWhere = sb.ToString
            ' strWhere is kept as text because it is inserted twice, into the aggregation subquery
            ' and into the outer query; emptying sb lets the same builder produce the SELECT.
            sb.Length = 0
        End With

        ' Select文(メイン)
        sb.AppendLine("SELECT ")
        sb.AppendLine(" HH.KAISYA_CD, ")
        sb.AppendLine(" HH.HDATA_NO, ")
        sb.AppendLine(" HH.HTU_NO, ")
        sb.AppendLine(" HH.SETL_YMD, ")
        sb.AppendLine(" HH.DEN_YMD, ")
        sb.AppendLine(" HH.NOUKI_YMD, ")
        sb.AppendLine(" HH.SIHSK_CD, ")
        sb.AppendLine(" HH.SIRSK_CD, ")
        sb.AppendLine(" HH.SIRSK_NM1, ")
        sb.AppendLine(" HH.SIRSK_NM2, ")
        sb.AppendLine(" HH.GOTANTOU, ")
        sb.AppendLine(" HH.GENKAKE_FL, ")
        sb.AppendLine(" HH.TAX_PROC_FL, ")
        sb.AppendLine(" HH.TAN_CD, ")
        sb.AppendLine(" HH.BUKA_CD, ")
        sb.AppendLine(" HH.JIGYOU_CD, ")
        sb.AppendLine(" HH.TOKSK_CD, ")
        sb.AppendLine(" HH.GENBA_CD, ")
        sb.AppendLine(" HH.POST_NO, ")
        sb.AppendLine(" HH.ADR1, ")
        sb.AppendLine(" HH.ADR2, ")
        sb.AppendLine(" HH.TELNO, ")
        sb.AppendLine(" HH.HTU_STATE, ")
        sb.AppendLine(" HH.TEKI_CD, ")
        sb.AppendLine(" HH.TEKI_NM, ")
        sb.AppendLine(" HH.MEMO, ")
        sb.AppendLine(" HH.FILE_PATH, ")
        sb.AppendLine(" HH.CHECK_FL, ")
        sb.AppendLine(" HH.DENHA_FL, ")
        sb.AppendLine(" HH.TOTAL_KIN, ")
        sb.AppendLine(" HH.LINE_CNT, ")
        sb.AppendLine(" HH.TRK_YMD, ")
        sb.AppendLine(" HH.MNT_YMD, ")
        sb.AppendLine(" HH.CHG_YMD, ")
        sb.AppendLine(" HH.INPMAN, ")
        sb.AppendLine(" HH.CNTER, ")

        ' The HB columns and the line-level lookups are added only when bodies are wanted, because
        ' the header-only FROM clause below joins no HB table and any HB reference there would
        ' make the SQL fail.
        If PI_GetHdOnly = False Then
            sb.AppendLine(" HB.HMEI_SEQ, ")
            sb.AppendLine(" HB.LINE_NO, ")
            sb.AppendLine(" HB.DENKU_CD, ")
            ' Body columns that share a name with a header column, or that SetToStructBd reads
            ' separately, get a Bd_ prefix; SetToStructBd reads exactly these aliases, so renaming
            ' one here means renaming it there too.
            sb.AppendLine(" HB.JDATA_NO AS Bd_JDATA_NO, ")
            sb.AppendLine(" HB.JYU_NO AS Bd_JYU_NO, ")
            sb.AppendLine(" HB.JMEI_SEQ, ")
            sb.AppendLine(" HB.NYUUKA_FL, ")
            sb.AppendLine(" HB.SOUKO_CD, ")
            sb.AppendLine(" HB.HIN_CD, ")
            sb.AppendLine(" HB.HIN_NM1, ")
            sb.AppendLine(" HB.KIKAKU, ")
            sb.AppendLine(" HB.HIN_SYU_CD, ")
            sb.AppendLine(" HB.KAZEI_CD, ")
            sb.AppendLine(" HB.ZEIRIT, ")
            sb.AppendLine(" HB.SUR, ")
            sb.AppendLine(" HB.TANI_NM, ")
            sb.AppendLine(" HB.TANKA, ")
            sb.AppendLine(" HB.KIN, ")
            sb.AppendLine(" HB.ZEIOFF, ")
            sb.AppendLine(" HB.ZEI, ")
            sb.AppendLine(" HB.IKKATUZEI, ")
            sb.AppendLine(" HB.NOUKI_YMD AS Bd_NOUKI_YMD, ")
            sb.AppendLine(" HB.BIKOU, ")
            sb.AppendLine(" HB.CHECK_MK, ")
            sb.AppendLine(" HB.TRK_YMD AS Bd_TRK_YMD, ")
            sb.AppendLine(" HB.MNT_YMD AS Bd_MNT_YMD, ")
            sb.AppendLine(" HB.CHG_YMD AS Bd_CHG_YMD, ")
            sb.AppendLine(" HB.INPMAN AS Bd_INPMAN, ")
            sb.AppendLine(" HB.CNTER AS Bd_CNTER, ")
            ' The lookups are LEFT JOINs, so a code with no master row yields NULL, which ISNULL
            ' turns into an empty string or 0; SetToStructBd converts these columns with CStr and
            ' CInt and no DBNull test, relying on these defaults.
            sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            sb.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            sb.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            sb.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            sb.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")
            ' NyuukaCnt, NyuukaSur and NyuukaKin come from the D23_G subquery, which only lists
            ' lines that have at least one D23_HTU_NYUUKA row; a line without any gets 0 for all
            ' three.
            sb.AppendLine(" ISNULL(D23_G.NyuukaCnt, 0) AS NyuukaCnt, ")
            sb.AppendLine(" ISNULL(D23_G.NyuukaSur, 0) AS NyuukaSur, ")
            sb.AppendLine(" ISNULL(D23_G.NyuukaKin, 0) AS NyuukaKin, ")
            sb.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            sb.AppendLine(" ISNULL(HN.SYOKEIHI_FL, 0) AS Hin_SYOKEIHI_FL, ")
            sb.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            ' The fallbacks for ZAIKO_YOUHI and JISYA_TASYA_FL are the same enum values
            ' gtypHtuBd.Initialize uses, so a line whose HIN_CD has no M52_HIN row reads as if
            ' freshly initialised; the enum values are written into the SQL text by concatenation.
            sb.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & genmZaikoYouhi.NotNeed & ") AS Hin_ZAIKO_YOUHI, ")
            sb.AppendLine(" ISNULL(HN.TANPIN_FL, 0) AS Hin_TANPIN_FL, ")
            sb.AppendLine(" ISNULL(HN.JISYA_TASYA_FL, " & genmJisyaTasyaFl.Jisya & ") AS Hin_JISYA_TASYA_FL, ")
            ' JLINE_NO is the LINE_NO of the D07_JYU_BD line matched by JDATA_NO and JMEI_SEQ; 0
            ' means no such line was found.
            sb.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
        End If

        ' These header lookups follow the optional body block so the select list always ends with
        ' INPMAN_RM, the one column without a trailing comma; that is why the last body column
        ' above may keep its comma.
        sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        sb.AppendLine(" ISNULL(SR.KNG_HSU_FL, " & genmKngHsuFl.Down & ") AS KNG_HSU_FL, ")
        sb.AppendLine(" ISNULL(SR.TAX_HSU_FL, " & genmTaxHsuFl.Down & ") AS TAX_HSU_FL, ")
        ' CNTER_Sir falls back to -1, the value gtypHtuHd.Initialize gives it, when SIRSK_CD has
        ' no M42_SIRSK row; KNG_HSU_FL and TAX_HSU_FL fall back to Down the same way.
        sb.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")
        sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' M29_TANTO is joined twice under two aliases, TN by TAN_CD and M29_INP by INPMAN, so one
        ' master table supplies both TAN_RM and INPMAN_RM.
        sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        sb.AppendLine("FROM ")
        sb.AppendLine(" D21_HTU_HD AS HH ")
        If PI_GetHdOnly = False Then
            ' Because this is an INNER JOIN, a header with no D22_HTU_BD rows is missing from the
            ' result when bodies are requested; only the header-only query returns such a header.
            sb.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
            sb.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
            sb.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("   DK.DENKU_CD = HB.DENKU_CD AND ")
            sb.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            sb.AppendLine("   SK.SOUKO_CD = HB.SOUKO_CD AND ")
            sb.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            sb.AppendLine("   HS.HIN_SYU_CD = HB.HIN_SYU_CD AND ")
            sb.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            sb.AppendLine("  (HB.KAZEI_CD = KH.KAZEI) ")
            sb.AppendLine(" LEFT JOIN ")
            ' The subquery is written inline between this "(" and ") AS D23_G"; the empty
            ' AppendLine calls only add blank lines to the text.
            sb.AppendLine("  (") : sb.AppendLine()

            sb.AppendLine("--- 発注入荷履歴_集計 ")
            ' The subquery repeats the HH to HB join and the same strWhere, so it aggregates
            ' D23_HTU_NYUUKA only for lines of the slips being read; grouping by company, HDATA_NO
            ' and HMEI_SEQ gives one row per line, matching the three join keys below.
            sb.AppendLine("SELECT ")
            sb.AppendLine(" HB.KAISYA_CD, HB.HDATA_NO, HB.HMEI_SEQ, ")
            sb.AppendLine(" COUNT(D23.NYUUKA_NO) AS NyuukaCnt, ")
            sb.AppendLine(" SUM(D23.SIR_SUR) AS NyuukaSur, ")
            sb.AppendLine(" SUM(D23.SIR_KIN) AS NyuukaKin ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D21_HTU_HD AS HH ")
            sb.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
            sb.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
            sb.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" INNER JOIN D23_HTU_NYUUKA AS D23 ON ")
            sb.AppendLine("   D23.HDATA_NO = HB.HDATA_NO AND ")
            sb.AppendLine("   D23.HMEI_SEQ = HB.HMEI_SEQ AND ")
            sb.AppendLine("   D23.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine("WHERE ")
            ' strWhere refers to the alias HH, which is why the subquery names D21_HTU_HD HH as
            ' well; renaming the alias means changing it here, in the outer FROM and in every
            ' filter above.
            sb.AppendLine(strWhere)
            sb.AppendLine("GROUP BY ")
            sb.AppendLine(" HB.KAISYA_CD, HB.HDATA_NO, HB.HMEI_SEQ ") : sb.AppendLine()

            sb.AppendLine("  ) AS D23_G ON ")
            sb.AppendLine("   D23_G.HDATA_NO = HB.HDATA_NO AND ")
            sb.AppendLine("   D23_G.HMEI_SEQ = HB.HMEI_SEQ AND ")
            sb.AppendLine("   D23_G.KAISYA_CD = '" & gstrKaiCd & "' ")
            sb.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            sb.AppendLine("   HN.HIN_CD = HB.HIN_CD AND ")
            sb.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            sb.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            sb.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ")
            sb.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ AND ")
            ' Only D07_JYU_BD rows with GYO_SYU_FL equal to FK_FLAG_OFF match, so a linked line
            ' carrying the other flag value yields JLINE_NO 0 as if it did not exist.
            sb.AppendLine("   JB.GYO_SYU_FL = " & FK_FLAG_OFF & " AND ")
            sb.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If
        sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        sb.AppendLine("   SR.SIRSK_CD = HH.SIRSK_CD AND ")
        sb.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        sb.AppendLine("   TN.TAN_CD = HH.TAN_CD AND ")
        sb.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sb.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ")
        sb.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        sb.AppendLine("   M29_INP.TAN_CD = HH.INPMAN AND ")
        sb.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("WHERE ")
        sb.AppendLine(strWhere)

        sb.AppendLine("ORDER BY ")
        With m_Joken
            ' HH.HDATA_NO first and HB.LINE_NO second is the order GetDenpyoLst's grouping and the
            ' line order of Bd depend on; the HB term is left out in header-only mode because HB
            ' is not joined there.
            If .OrderBy = "" Then
                sb.AppendLine(" HH.HDATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    sb.AppendLine(" , HB.LINE_NO ASC ")
                End If
            Else
                ' A non-empty OrderBy is inserted verbatim after ORDER BY, so it must be a
                ' complete ordering list written with this query's aliases such as HH and HB.
                sb.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return sb.ToString

    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' DataRowからヘッダー情報。発注データ構造体へ読込む
    ''' </summary>
    ''' <param name="PI_dr">      [I]  取得元のDataRow</param>
    ''' <param name="PO_Struct">  [O]  読込先のヘッダー情報。発注データ構造体</param>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypHtuHd)
        ' Initialize comes first so that fields not read from the row, namely KousinSiji (Skip),
        ' IsGetNewDenNo (False), Max_HMEI_SEQ (0) and a new empty Bd list, are reset; without it a
        ' reused structure would carry lines and flags over from the previous slip.
        PO_Struct.Initialize()
        ' Columns read straight from D21_HTU_HD go through CStr, CInt, CDec and CDate with no
        ' DBNull test, so a NULL in any of them throws and the read method returns -255; the Trim
        ' calls also strip the left padding stored in HTU_NO.
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.SIHSK_CD = CStr(PI_dr("SIHSK_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        ' CType to an enum keeps any integer, so a stored value that is not a member of
        ' genmGenKakeFl or genmTaxProcFl is carried as that number rather than rejected.
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), genmTaxProcFl)
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.GENBA_CD = CStr(PI_dr("GENBA_CD")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.HTU_STATE = CType(PI_dr("HTU_STATE"), genmHtuState)
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM = CStr(PI_dr("TEKI_NM")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.FILE_PATH = CStr(PI_dr("FILE_PATH")).Trim
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        PO_Struct.TOTAL_KIN = CDec(PI_dr("TOTAL_KIN"))
        PO_Struct.LINE_CNT = CInt(PI_dr("LINE_CNT"))
        ' The invariant culture makes the text come out as "yyyy/MM/dd HH:mm:ss" on every machine;
        ' the write methods never send these strings back and stamp PI_MntYmd instead.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' KNG_HSU_FL, TAX_HSU_FL, CNTER_Sir and the four *_RM values come from the lookup joins,
        ' not from D21_HTU_HD, and neither Insert_D21_HTU_HD nor Update_D21_HTU_HD writes them.
        PO_Struct.KNG_HSU_FL = CType(PI_dr("KNG_HSU_FL"), genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr("TAX_HSU_FL"), genmTaxHsuFl)
        PO_Struct.CNTER_Sir = CInt(PI_dr("CNTER_Sir"))
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim
    End Sub

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' DataRowからボディー情報を発注データ構造体の明細へ追加する
    ''' </summary>
    ''' <param name="PI_dr">      [I]  取得元のDataRow</param>
    ''' <param name="PO_Struct">  [I/O]  追加先の発注データ構造体</param>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypHtuHd)
        ' Builds one gtypHtuBd from a joined row and appends it to PO_Struct.Bd. The Bd list must
        ' already exist, which the Initialize inside SetToStructHd provides, so for each slip
        ' SetToStructHd has to run before the first SetToStructBd.
        Dim bd As New gtypHtuBd
        bd.Initialize()
        bd.HMEI_SEQ = CInt(PI_dr("HMEI_SEQ"))
        bd.LINE_NO = CInt(PI_dr("LINE_NO"))
        bd.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        bd.JDATA_NO = CInt(PI_dr("Bd_JDATA_NO"))
        bd.JYU_NO = CStr(PI_dr("Bd_JYU_NO")).Trim
        bd.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        ' JLINE_NO is only in the body query and comes from the D07_JYU_BD lookup, not from
        ' D22_HTU_BD itself.
        bd.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        bd.NYUUKA_FL = CType(PI_dr("NYUUKA_FL"), genmNyuukaFl)
        bd.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        bd.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        ' HIN_NM1, KIKAKU and BIKOU are taken without Trim, unlike the other strings, so leading
        ' and trailing spaces in them survive a read and write.
        bd.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        bd.KIKAKU = CStr(PI_dr("KIKAKU"))
        bd.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        bd.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        bd.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        bd.SUR = CDec(PI_dr("SUR"))
        bd.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        bd.TANKA = CDec(PI_dr("TANKA"))
        bd.KIN = CDec(PI_dr("KIN"))
        bd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        bd.ZEI = CDec(PI_dr("ZEI"))
        bd.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
        bd.NOUKI_YMD = CStr(PI_dr("Bd_NOUKI_YMD")).Trim
        bd.BIKOU = CStr(PI_dr("BIKOU"))
        bd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        bd.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        bd.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        bd.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        bd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        bd.CNTER = CInt(PI_dr("Bd_CNTER"))
        bd.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        bd.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        bd.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        bd.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), genmHinSyuBnr)
        bd.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim
        bd.NyuukaCnt = CInt(PI_dr("NyuukaCnt"))
        bd.NyuukaSur = CDec(PI_dr("NyuukaSur"))
        bd.NyuukaKin = CDec(PI_dr("NyuukaKin"))
        bd.Hin_JIGYOU_CD = CStr(PI_dr("Hin_JIGYOU_CD")).Trim
        bd.Hin_SYOKEIHI_FL = CInt(PI_dr("Hin_SYOKEIHI_FL"))
        bd.Hin_KAZEI_SIRCD = CStr(PI_dr("Hin_KAZEI_SIRCD")).Trim
        bd.Hin_ZAIKO_YOUHI = CType(PI_dr("Hin_ZAIKO_YOUHI"), genmZaikoYouhi)
        ' Only an exact 1 becomes True; 0, 2 or any other stored value reads as False.
        bd.Hin_TANPIN_FL = (CInt(PI_dr("Hin_TANPIN_FL")) = 1)
        bd.Hin_JISYA_TASYA_FL = CType(PI_dr("Hin_JISYA_TASYA_FL"), genmJisyaTasyaFl)
        ' 最大の明細SEQを保持
        If PO_Struct.Max_HMEI_SEQ < bd.HMEI_SEQ Then
            PO_Struct.Max_HMEI_SEQ = bd.HMEI_SEQ
        End If
        ' Bd is a list of structures, so this stores a copy of bd and later changes to the local
        ' would not reach the list.
        PO_Struct.Bd.Add(bd)
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' 発注データヘッダー構造体
    '----------------------------------------------------------------------------------------------------
    Public Structure gtypHtuHd
        ''' <summary>
        ''' One slip header as read by SetToStructHd and written by the Insert and Update helpers.
        ''' Apart from Bd all fields are values or strings, so assigning the structure copies them
        ''' but both copies share one Bd list until Initialize or Clone gives one side a new list.
        ''' </summary>
        Public KAISYA_CD As String
        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public SETL_YMD As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public SIHSK_CD As String
        Public SIRSK_CD As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public GOTANTOU As String
        Public GENKAKE_FL As genmGenKakeFl
        Public TAX_PROC_FL As genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public TOKSK_CD As String
        Public GENBA_CD As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public HTU_STATE As genmHtuState
        Public TEKI_CD As String
        Public TEKI_NM As String
        Public MEMO As String
        Public FILE_PATH As String
        Public CHECK_FL As Integer
        Public DENHA_FL As Integer
        Public TOTAL_KIN As Decimal
        Public LINE_CNT As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' CNTER is the header counter as read. UpdateOneDenpyo and DeleteOneDenpyo pass it to
        ''' Lock_D21_HTU_HD, which returns -100 when the stored counter differs; the -1 set by
        ''' Initialize skips that comparison.
        ''' </summary>
        Public CNTER As Integer
        Public KNG_HSU_FL As genmKngHsuFl
        Public TAX_HSU_FL As genmTaxHsuFl
        Public CNTER_Sir As Integer
        ''' <summary>
        ''' Each line's own KousinSiji decides whether it is inserted, updated or deleted; lines
        ''' flagged Del or with DelChk True are left out of the TOTAL_KIN and LINE_CNT that the
        ''' header writers compute from this list.
        ''' </summary>
        Public Bd As List(Of gtypHtuBd)
        ''' <summary>
        ''' The header's KousinSiji is read only by WriteFromList, which picks InsertOneDenpyo,
        ''' UpdateOneDenpyo or DeleteOneDenpyo from it.
        ''' </summary>
        Public KousinSiji As enmKouSiji
        ''' <summary>
        ''' True makes InsertOneDenpyo and UpdateOneDenpyo replace HTU_NO with the newly numbered
        ''' DEN_NO; False keeps the HTU_NO already set, while an insert replaces HDATA_NO either
        ''' way.
        ''' </summary>
        Public IsGetNewDenNo As Boolean
        Public SIRSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String
        ''' <summary>
        ''' Filled only while bodies are read; SetBdList_DenpyoZei computes its own maximum instead
        ''' of using it.
        ''' </summary>
        Public Max_HMEI_SEQ As Integer
        Public AzureFilePath As String
        '----------------------------------------------------------------------------------------------------
        Public Sub Initialize()
            ' Sets every field to its empty state: strings to "", counters to -1, flags to fixed
            ' enum defaults and Bd to a new list. A gtypHtuHd made with New has Bd Nothing until
            ' this runs, so Bd.Add or Bd.Count on it would throw a NullReferenceException.
            Me.KAISYA_CD = ""
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.SETL_YMD = ""
            Me.DEN_YMD = ""
            Me.NOUKI_YMD = ""
            Me.SIHSK_CD = ""
            Me.SIRSK_CD = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.GOTANTOU = ""
            Me.GENKAKE_FL = genmGenKakeFl.Kake
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.TOKSK_CD = ""
            Me.GENBA_CD = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.TELNO = ""
            Me.HTU_STATE = genmHtuState.Mitumori
            Me.TEKI_CD = ""
            Me.TEKI_NM = ""
            Me.MEMO = ""
            Me.FILE_PATH = ""
            Me.CHECK_FL = 0
            Me.DENHA_FL = 0
            Me.TOTAL_KIN = 0
            Me.LINE_CNT = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 rather than 0 means no counter is known, which Lock_D21_HTU_HD treats as a reason
            ' to skip the counter check.
            Me.CNTER = -1
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.CNTER_Sir = -1
            Me.Bd = New List(Of gtypHtuBd)
            Me.Bd.Clear()
            Me.KousinSiji = enmKouSiji.Skip
            Me.IsGetNewDenNo = False
            Me.SIRSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""
            Me.Max_HMEI_SEQ = 0
            Me.AzureFilePath = ""
        End Sub

        '----------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' オブジェクトのコピーを作成する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        '----------------------------------------------------------------------------------------------------
        Public Function Clone() As gtypHtuHd
            ' MemberwiseClone copies every field, but the copy's Bd would still point at the same
            ' list, so the original and the copy each get a freshly built list of cloned lines and
            ' no longer share one. The original's Bd reference changes too, so another variable
            ' still holding the old list stops seeing the original's later edits.
            Dim o As Object = Me.MemberwiseClone
            Dim ret As gtypHtuHd = If(o Is Nothing, New gtypHtuHd, DirectCast(o, gtypHtuHd))
            Dim lstBd1 As New List(Of gtypHtuBd)
            Dim lstBd2 As New List(Of gtypHtuBd)
            For ii As Integer = 0 To Bd.Count - 1
                lstBd1.Add(Bd(ii).Clone)
                lstBd2.Add(Bd(ii).Clone)
            Next
            Bd = lstBd1
            ret.Bd = lstBd2
            Return ret
        End Function
    End Structure

    ''' <summary>
    ''' One body line. Its fields map to D22_HTU_BD columns plus lookup values (the *_RM names, the
    ''' Nyuuka totals and the Hin_* values) that are read but never written by Insert_D22_HTU_BD or
    ''' Update_D22_HTU_BD. Clone can be a plain MemberwiseClone because the structure holds only
    ''' values and immutable strings.
    ''' </summary>
    Public Structure gtypHtuBd
        ''' <summary>
        ''' DelChk True keeps a line out of sequence numbering and the HasuuZei adjustment in
        ''' SetBdList_DenpyoZei and out of the header's TOTAL_KIN and LINE_CNT; it does not decide
        ''' whether the line is written, which KousinSiji alone does.
        ''' </summary>
        Public DelChk As Boolean
        Public HMEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public JMEI_SEQ As Integer
        Public JLINE_NO As Integer
        Public NYUUKA_FL As genmNyuukaFl
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public SUR As Decimal
        Public TANI_NM As String
        Public TANKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public NOUKI_YMD As String
        Public BIKOU As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        Public KousinSiji As enmKouSiji
        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As genmHinSyuBnr
        Public KAZEI_RM As String
        ''' <summary>
        ''' The count of D23_HTU_NYUUKA rows and the sums of their SIR_SUR and SIR_KIN for this
        ''' line, computed by the read query; 0 for a line without such rows, and never written
        ''' back.
        ''' </summary>
        Public NyuukaCnt As Integer
        Public NyuukaSur As Decimal
        Public NyuukaKin As Decimal
        Public Hin_JIGYOU_CD As String
        Public Hin_SYOKEIHI_FL As Integer
        Public Hin_KAZEI_SIRCD As String
        Public Hin_ZAIKO_YOUHI As genmZaikoYouhi
        Public Hin_TANPIN_FL As Boolean
        Public Hin_JISYA_TASYA_FL As genmJisyaTasyaFl
        '----------------------------------------------------------------------------------------------------
        Public Sub Initialize()
            Me.DelChk = False
            Me.HMEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            Me.JLINE_NO = 0
            Me.NYUUKA_FL = genmNyuukaFl.Mi
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.TANKA = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.NOUKI_YMD = ""
            Me.BIKOU = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' As on the header, -1 means unknown; Update_D22_HTU_BD never compares it and only
            ' raises the stored counter.
            Me.CNTER = -1
            Me.KousinSiji = enmKouSiji.Skip
            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = genmHinSyuBnr.Hanbai
            Me.KAZEI_RM = ""
            Me.NyuukaCnt = 0
            Me.NyuukaSur = 0
            Me.NyuukaKin = 0
            Me.Hin_JIGYOU_CD = ""
            Me.Hin_SYOKEIHI_FL = 0
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
            Me.Hin_TANPIN_FL = False
            Me.Hin_JISYA_TASYA_FL = genmJisyaTasyaFl.Jisya
        End Sub

        '----------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' オブジェクトのコピーを作成する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        '----------------------------------------------------------------------------------------------------
        Public Function Clone() As gtypHtuBd
            Dim o As Object = Me.MemberwiseClone
            Return If(o Is Nothing, New gtypHtuBd, DirectCast(o, gtypHtuBd))
        End Function
    End Structure

    '----------------------------------------------------------------------------------------------------
    ' 発注データ検索パラメータ構造体
    '----------------------------------------------------------------------------------------------------
    Public Structure gtypSearch
        ''' <summary>
        ''' The filter set MakeSqlRead reads from m_Joken. Each field's empty value from Initialize
        ''' (0, "" or -1) drops its condition, so only fields changed away from those values narrow
        ''' the search.
        ''' </summary>
        Public HDataNo_Fr As Integer        ' 発注データNo From
        Public HDataNo_To As Integer        ' 発注データNo To
        Public HtuNo_Fr As String           ' 発注番号 From
        Public HtuNo_To As String           ' 発注番号 To
        ''' <summary>
        ''' Declared as Integer so that -1 can stand for any state alongside the real state values.
        ''' </summary>
        Public HtuState As Integer          ' 発注状態
        Public SihskCd As String
        Public SirskCd As String
        Public TanCd As String              ' 担当者CD
        Public DenYmd_Fr As String          ' 伝票日付 From
        Public DenYmd_To As String          ' 伝票日付 To
        Public Inpman As String             ' 入力担当者
        ''' <summary>
        ''' Appended after ORDER BY as raw SQL; left empty it gives HDATA_NO then LINE_NO.
        ''' </summary>
        Public OrderBy As String            ' ORDER BY文以降

        '----------------------------------------------------------------------------------------------------
        Public Sub Initialize()
            Me.HDataNo_Fr = 0
            Me.HDataNo_To = 0
            Me.HtuNo_Fr = ""
            Me.HtuNo_To = ""
            Me.HtuState = -1
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.Inpman = ""
            Me.OrderBy = ""
        End Sub
    End Structure

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' リストの内容を発注データテーブルに登録する
    ''' </summary>
    ''' <param name="PI_HdList">           [I]     入力発注データ</param>
    ''' <param name="PI_MntYmd">           [I]     更新年月日</param>
    ''' <param name="PI_CanCommit">        [I]     TRUE:Commit可         FALSE:呼び出し元でトランザクションの管理を行う</param>
    ''' <param name="PO_ErrMsg">           [O]     エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">        [O]     採番警告メッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypHtuHd), ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        Dim ii As Integer
        Dim iRetc As Integer
        Dim bRollBack As Boolean

        WriteFromList = -255
        bRollBack = False

        Try
            PO_ErrMsg = ""

            ' 入力チェック
            If PI_HdList Is Nothing Then
                ' A Nothing or empty list means there is nothing to write: 0 is returned without
                ' opening a transaction.
                Return 0
            End If
            ' 入力チェック
            If PI_HdList.Count = 0 Then
                Return 0
            End If

            ' With PI_CanCommit True this method owns the transaction, and each per-slip call
            ' below gets False, so all slips are committed or rolled back together. With False no
            ' transaction is started here and the caller has to commit or roll back.
            If PI_CanCommit = True Then
                ' トランザクション開始
                If m_Com01.BeginTrans = Com01Err.Ok Then
                    ' ok
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function           ' 異常終了(戻り値=-255)
                End If
                ' コミットorロールバック要
                bRollBack = True
            End If

            ' Slips are handled in list order and the first failure ends the loop; slips written
            ' before it stay inside the open transaction, which the Finally rolls back when this
            ' method owns it.
            For ii = 0 To PI_HdList.Count - 1
                Select Case PI_HdList(ii).KousinSiji
                    Case enmKouSiji.Add
                        ' PI_HdList(ii) is a list indexer, so Visual Basic passes a temporary copy
                        ' ByRef and writes it back after the call; the HDATA_NO and HTU_NO
                        ' assigned inside therefore reach the caller's list. Any non-zero result
                        ' exits with -255, and PO_SaiWrnMsg is overwritten by each insert, so only
                        ' the last inserted slip's warning remains.
                        iRetc = InsertOneDenpyo(PI_HdList(ii), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg)
                        If iRetc <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                    Case enmKouSiji.Upd
                        iRetc = UpdateOneDenpyo(PI_HdList(ii), PI_MntYmd, False, PO_ErrMsg)
                        ' -100 and -150 from the header lock are returned unchanged; every other
                        ' non-zero result leaves -255.
                        If iRetc = -100 OrElse iRetc = -150 Then
                            ' 処理を中断(呼び出し元で再読込要))
                            WriteFromList = iRetc
                            Exit Function
                        ElseIf iRetc <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                    Case enmKouSiji.Del
                        ' Deletion passes the same -100 and -150 through unchanged and turns other
                        ' failures into -255.
                        iRetc = DeleteOneDenpyo(PI_HdList(ii), PI_MntYmd, False, PO_ErrMsg)
                        If iRetc = -100 OrElse iRetc = -150 Then
                            ' 処理を中断(呼び出し元で再読込要))
                            WriteFromList = iRetc
                            Exit Function
                        ElseIf iRetc <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                End Select
            Next

            ' Commit runs only after every slip succeeded; clearing bRollBack keeps the Finally
            ' from calling RollBack after the commit.
            If PI_CanCommit = True Then
                ' コミット
                m_Com01.Commit()
                bRollBack = False
            End If

            WriteFromList = 0      ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            ' The Finally runs on every exit, including early Exit Function and exceptions, so any
            ' exit after BeginTrans that did not reach Commit calls RollBack here; with
            ' PI_CanCommit False nothing is rolled back.
            If PI_CanCommit = True AndAlso bRollBack = True Then
                ' ロールバック
                m_Com01.RollBack()
                bRollBack = False
            End If
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 一伝票を追加する
    ''' </summary>
    ''' <param name="PI_HdStruct">         [I/O]   構造体（キー情報を更新する）</param>
    ''' <param name="PI_MntYmd">           [I]     更新年月日</param>
    ''' <param name="PI_CanCommit">        [I]     TRUE:Commit可         FALSE:呼び出し元でトランザクションの管理を行う</param>
    ''' <param name="PO_ErrMsg">           [O]     エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">        [O]     採番警告メッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypHtuHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "InsertOneDenpyo"
        Dim preSaibanData As typSaiban
        Dim bRollBack As Boolean
        InsertOneDenpyo = -255
        bRollBack = False

        Try
            PO_ErrMsg = ""
            ' PO_SaiWrnMsg is cleared first, so it is non-empty only when this call reached the
            ' successful end close to the numbering limit.
            PO_SaiWrnMsg = ""

            ' 入力チェック
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(ii)
                    Select Case .KousinSiji
                        Case enmKouSiji.Add
                            Dim bErr As Boolean = False
                            ' JDATA_NO and JYU_NO must be both set or both empty, and when both
                            ' are empty JMEI_SEQ must be 0. JDATA_NO 12 with JYU_NO "" fails,
                            ' JDATA_NO 0 with JYU_NO "" and JMEI_SEQ 3 fails, and JDATA_NO 12 with
                            ' JYU_NO "123" passes without looking at JMEI_SEQ. And, unlike
                            ' AndAlso, evaluates both sides, so JYU_NO must not be Nothing;
                            ' Initialize sets it to "".
                            If (.JDATA_NO <> 0 And .JYU_NO.Trim <> "") = False Then
                                If (.JDATA_NO = 0 And .JYU_NO.Trim = "") = True Then
                                    If .JMEI_SEQ <> 0 Then
                                        bErr = True
                                    End If
                                Else
                                    bErr = True
                                End If
                            End If
                            If bErr = True Then
                                PO_ErrMsg = "発注ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                            "（PI_HdStruct.Bd(" & ii & ").JDATA_NO = " & .JDATA_NO &
                                            "、PI_HdStruct.Bd(" & ii & ").JYU_NO = '" & .JYU_NO & "'" & vbCrLf &
                                            "　PI_HdStruct.Bd(" & ii & ").JMEI_SEQ = " & .JMEI_SEQ & "）" & vbCrLf &
                                            vbCrLf & "<" & C_CLASS_NAME & "." & THIS_METHOD_NAME & "関数>"
                                Exit Function           ' 異常終了(戻り値=-255)
                            End If
                    End Select
                End With
            Next

            ' 発注日入力可能日(年月日自)のチェック
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                ' Each bound is enforced only when it is non-blank, so with both bounds blank any
                ' DEN_YMD passes; ToYMDFormat only formats the bound for the message.
                PO_ErrMsg = "発注日には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                ' 異常終了)
                Exit Function
            End If

            ' 発注日入力可能日(年月日至)のチェック
            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = "発注日には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                ' 異常終了)
                Exit Function
            End If

            ' The transaction starts only after all validation, so failures above need no
            ' rollback; from here on bRollBack makes the Finally undo the work unless Commit is
            ' reached.
            If PI_CanCommit = True Then
                ' トランザクション開始
                If m_Com01.BeginTrans = Com01Err.Ok Then
                    ' ok
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function           ' 異常終了(戻り値=-255)
                End If
                ' コミットorロールバック要
                bRollBack = True
            End If

            ' 採番処理
            ' 発注は採番ロック＋通番チェック
            If FK01_GetSaiban_JyuHtu(True, "0", True,
                PI_HdStruct.IsGetNewDenNo, PI_HdStruct.DEN_YMD, preSaibanData.SAIBANHOU,
                preSaibanData.DATA_NO, preSaibanData.DEN_NO, PO_ErrMsg, preSaibanData.MIN_NO, preSaibanData.MAX_NO) <> 0 Then
                ' A numbering failure returns -255 with the message FK01_GetSaiban_JyuHtu put into
                ' PO_ErrMsg; the call sits inside the transaction opened above.
                Exit Function
            End If
            ' データNoを更新
            PI_HdStruct.HDATA_NO = preSaibanData.DATA_NO
            ' HDATA_NO is replaced on every insert whatever the caller set, while HTU_NO changes
            ' only when IsGetNewDenNo is True; PI_HdStruct is ByRef, so the caller sees both new
            ' values even if a later step fails. CStr gives the number unpadded, and
            ' Insert_D21_HTU_HD pads it to nine characters.
            If PI_HdStruct.IsGetNewDenNo = True Then
                ' 発注番号を更新
                PI_HdStruct.HTU_NO = CStr(preSaibanData.DEN_NO)
            End If

            ' 発注データヘッダーの追加
            If Insert_D21_HTU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg) <> 0 Then
                ' 処理を中断
                Exit Function
            End If
            ' 発注データボディーの追加
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd(ii).KousinSiji
                    Case enmKouSiji.Add
                        ' Lines are inserted after their header and take its HDATA_NO and HTU_NO;
                        ' lines flagged Upd, Del or Skip are ignored on a new slip. Each line
                        ' keeps the HMEI_SEQ it already carries, which SetBdList_DenpyoZei
                        ' assigns.
                        If Insert_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO,
                                             PI_HdStruct.Bd(ii), PI_MntYmd, PO_ErrMsg) <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                End Select
            Next

            ' 発注データヘッダー履歴を作成する
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' Both history writers copy rows with INSERT ... SELECT from the tables just
                ' written, so they must run after the header and line inserts; when gunyRIREKI_KBN
                ' is not Yes no history is written.
                If Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg) <> 0 Then
                    Exit Function
                End If
                ' 発注データボディー履歴を作成する
                If Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg) <> 0 Then
                    Exit Function
                End If
            End If

            If PI_CanCommit = True Then
                ' コミット
                m_Com01.Commit()
                bRollBack = False
            End If

            ' 残数チェック
            ' 残件数 < 50000000 ならば警告メッセージ表示（この財務期間中にデータの使用量が、
            ' 範囲の最後に近づいてきているので、システム担当者に言って対処して下さい的警告）
            If preSaibanData.MAX_NO <> 0 AndAlso preSaibanData.MAX_NO - preSaibanData.DATA_NO < 50000000 Then
                ' Built only after a successful commit and without changing the 0 result. With
                ' MAX_NO 99,999,999 and DATA_NO 60,000,000 the remainder 39,999,999 is under
                ' 50,000,000, so the warning shows "39,999,999"; MAX_NO 0 turns the check off.
                PO_SaiWrnMsg =
                    "*** 警告 ***" & vbCrLf & vbCrLf &
                    "伝票分類＝発注のデータNoが、" & vbCrLf &
                    "あと " & Format(preSaibanData.MAX_NO - preSaibanData.DATA_NO, "#,##0") &
                    " 件で採番範囲の上限に達します。" & vbCrLf &
                    vbCrLf & "システム担当者に連絡して下さい。"
            End If

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            ' With PI_CanCommit False nothing is rolled back here and the caller decides; with
            ' True, any exit after BeginTrans that bypassed Commit calls RollBack.
            If PI_CanCommit = True AndAlso bRollBack = True Then
                ' ロールバック
                m_Com01.RollBack()
                bRollBack = False
            End If
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 一伝票を更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">         [I/O]   構造体（キー情報を更新する）</param>
    ''' <param name="PI_MntYmd">           [I]     更新年月日</param>
    ''' <param name="PI_CanCommit">        [I]     TRUE:Commit可         FALSE:呼び出し元でトランザクションの管理を行う</param>
    ''' <param name="PO_ErrMsg">           [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypHtuHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "UpdateOneDenpyo"
        Dim iRetc As Integer
        Dim preSaibanData As typSaiban
        Dim bRollBack As Boolean
        UpdateOneDenpyo = -255
        bRollBack = False

        Try
            PO_ErrMsg = ""

            ' 入力チェック
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Add and Upd lines are both checked with the JDATA_NO, JYU_NO and JMEI_SEQ rule
                ' from InsertOneDenpyo because both are written below; Del lines are not checked.
                With PI_HdStruct.Bd(ii)
                    Select Case .KousinSiji
                        Case enmKouSiji.Add, enmKouSiji.Upd
                            Dim bErr As Boolean = False
                            If (.JDATA_NO <> 0 And .JYU_NO.Trim <> "") = False Then
                                If (.JDATA_NO = 0 And .JYU_NO.Trim = "") = True Then
                                    If .JMEI_SEQ <> 0 Then
                                        bErr = True
                                    End If
                                Else
                                    bErr = True
                                End If
                            End If
                            If bErr = True Then
                                PO_ErrMsg = "発注ボディ更新用構造体の設定に矛盾があります。" & vbCrLf &
                                            "（PI_HdStruct.Bd(" & ii & ").JDATA_NO = " & .JDATA_NO &
                                            "、PI_HdStruct.Bd(" & ii & ").JYU_NO = '" & .JYU_NO & "'" & vbCrLf &
                                            "　PI_HdStruct.Bd(" & ii & ").JMEI_SEQ = " & .JMEI_SEQ & "）" & vbCrLf &
                                            vbCrLf & "<" & C_CLASS_NAME & "." & THIS_METHOD_NAME & "関数>"
                                Exit Function           ' 異常終了(戻り値=-255)
                            End If
                    End Select
                End With
            Next

            ' 発注日入力可能日(年月日自)のチェック
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                PO_ErrMsg = "発注日には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                ' 異常終了)
                Exit Function
            End If

            ' 発注日入力可能日(年月日至)のチェック
            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = "発注日には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                ' 異常終了)
                Exit Function
            End If

            If PI_CanCommit = True Then
                ' トランザクション開始
                If m_Com01.BeginTrans = Com01Err.Ok Then
                    ' ok
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function           ' 異常終了(戻り値=-255)
                End If
                ' コミットorロールバック要
                bRollBack = True
            End If

            ' 採番処理
            If PI_HdStruct.IsGetNewDenNo = True Then
                ' 発注は採番ロック＋通番チェック
                iRetc = FK01_GetSaiban_JyuHtu(True, "0", False, True, PI_HdStruct.DEN_YMD, preSaibanData.SAIBANHOU,
                                        preSaibanData.DATA_NO, preSaibanData.DEN_NO, PO_ErrMsg, preSaibanData.MIN_NO, preSaibanData.MAX_NO)
                ' On update only the slip number is renumbered; HDATA_NO stays the key of the
                ' existing row. Numbering comes before the header lock, inside the same
                ' transaction, so a lock failure afterwards still ends after numbering has run.
                If iRetc <> 0 Then
                    ' 処理を中断
                    Exit Function
                End If
                ' 発注番号の更新
                PI_HdStruct.HTU_NO = CStr(preSaibanData.DEN_NO)
            End If

            ' 発注データヘッダの排他チェック
            iRetc = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The lock compares the CNTER the caller read with the stored one: read 4 but stored 5
            ' after another edit gives -100, and a missing row gives -150; both are returned as
            ' they are, while other lock failures keep -255.
            If iRetc = -100 OrElse iRetc = -150 Then
                ' 処理を中断(呼び出し元で再読込要))
                UpdateOneDenpyo = iRetc
                Exit Function
            ElseIf iRetc <> 0 Then
                ' 処理を中断
                Exit Function
            End If
            ' 発注データヘッダの更新
            iRetc = Update_D21_HTU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' Update_D21_HTU_HD recomputes TOTAL_KIN and LINE_CNT from PI_HdStruct.Bd, counting
            ' only lines not flagged Del and without DelChk, and raises the stored CNTER, so the
            ' caller's CNTER is one behind afterwards.
            If iRetc <> 0 Then
                ' 処理を中断
                Exit Function
            End If
            ' 発注データボディの追加・更新・物理削除
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Lines are processed in list order and the first failure ends the update; an Upd
                ' line whose HDATA_NO and HMEI_SEQ match no stored row makes Update_D22_HTU_BD
                ' report that nothing was updated.
                Select Case PI_HdStruct.Bd(ii).KousinSiji
                    Case enmKouSiji.Add
                        iRetc = Insert_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO,
                                            PI_HdStruct.Bd(ii), PI_MntYmd, PO_ErrMsg)
                        If iRetc <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                    Case enmKouSiji.Upd
                        iRetc = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO,
                                            PI_HdStruct.Bd(ii), PI_MntYmd, PO_ErrMsg)
                        If iRetc <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                    Case enmKouSiji.Del
                        ' Passing the line's HMEI_SEQ removes just that line; a value of -1 would
                        ' make Delete_D22_HTU_BD remove every line of the slip.
                        iRetc = Delete_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.Bd(ii).HMEI_SEQ)
                        If iRetc <> 0 Then
                            ' 処理を中断
                            Exit Function
                        End If
                End Select
            Next

            ' 発注データヘッダー履歴を作成する
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' History is recorded with the Update kind and copies the rows as they stand after
                ' the changes above.
                iRetc = Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If iRetc <> 0 Then
                    Exit Function
                End If
                ' 発注データボディー履歴を作成する
                iRetc = Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If iRetc <> 0 Then
                    Exit Function
                End If
            End If

            If PI_CanCommit = True Then
                ' コミット
                m_Com01.Commit()
                bRollBack = False
            End If

            UpdateOneDenpyo = 0      ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            If PI_CanCommit = True AndAlso bRollBack = True Then
                ' ロールバック
                m_Com01.RollBack()
                bRollBack = False
            End If
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 一伝票を削除する
    ''' </summary>
    ''' <param name="PI_HdStruct">         [I/O]   構造体（キー情報を更新する）</param>
    ''' <param name="PI_MntYmd">           [I]     更新年月日</param>
    ''' <param name="PI_CanCommit">        [I]     TRUE:Commit可         FALSE:呼び出し元でトランザクションの管理を行う</param>
    ''' <param name="PO_ErrMsg">           [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypHtuHd, ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iRetc As Integer
        Dim bRollBack As Boolean
        DeleteOneDenpyo = -255
        bRollBack = False

        Try
            PO_ErrMsg = ""

            ' 発注日入力可能日(年月日自)のチェック
            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" AndAlso gunyINP_MIN_YMD_JYUHTU > PI_HdStruct.DEN_YMD Then
                ' The same DEN_YMD window applies to deletion, so a slip dated outside the current
                ' input window cannot be deleted through this method.
                PO_ErrMsg = "発注日には、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以降の日付のみ入力可能です。"
                ' 異常終了)
                Exit Function
            End If

            ' 発注日入力可能日(年月日至)のチェック
            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" AndAlso PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD_JYUHTU Then
                PO_ErrMsg = "発注日には、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")以下の日付のみ入力可能です。"
                ' 異常終了)
                Exit Function
            End If

            If PI_CanCommit = True Then
                ' トランザクション開始
                If m_Com01.BeginTrans = Com01Err.Ok Then
                    ' ok
                Else
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function           ' 異常終了(戻り値=-255)
                End If
                ' コミットorロールバック要
                bRollBack = True
            End If

            ' 発注データヘッダの排他チェック
            iRetc = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The lock and counter check run before anything is removed, so a slip changed or
            ' deleted elsewhere since it was read stops here with -100 or -150 and nothing is
            ' deleted.
            If iRetc = -100 OrElse iRetc = -150 Then
                ' 処理を中断(呼び出し元で再読込要))
                DeleteOneDenpyo = iRetc
                Exit Function
            ElseIf iRetc <> 0 Then
                ' 処理を中断
                Exit Function
            End If

            ' 発注データヘッダー履歴を作成する
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' History is written before the deletes because it copies the current D21 and D22
                ' rows by SELECT, and after the deletes there would be nothing to copy. The Delete
                ' kind makes both log writers take INPMAN from gstrInpMan instead of the row.
                iRetc = Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If iRetc <> 0 Then
                    Exit Function
                End If
                ' 発注データボディー履歴を作成する
                iRetc = Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If iRetc <> 0 Then
                    Exit Function
                End If
            End If

            ' 発注データヘッダの削除
            iRetc = Delete_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
            ' The header, then all lines (HMEI_SEQ -1), then all D23_HTU_NYUUKA rows of the slip
            ' are removed; each helper accepts an Ok result whatever the affected count, so a slip
            ' with no lines or no D23 rows still deletes normally.
            If iRetc <> 0 Then
                ' 処理を中断
                Exit Function
            End If
            ' 発注データボディの削除
            iRetc = Delete_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, -1)
            If iRetc <> 0 Then
                ' 処理を中断
                Exit Function
            End If
            ' 発注入荷履歴の削除
            iRetc = Delete_D23_HTU_NYUUKA_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
            If iRetc <> 0 Then
                ' 処理を中断
                Exit Function
            End If

            If PI_CanCommit = True Then
                ' コミット
                m_Com01.Commit()
                bRollBack = False
            End If

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            If PI_CanCommit = True AndAlso bRollBack = True Then
                ' ロールバック
                m_Com01.RollBack()
                bRollBack = False
            End If
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 受注データヘッダの該当データをロックする
    ''' </summary>
    ''' <param name="PI_KaisyaCd">         [I]     会社コード</param>
    ''' <param name="PI_JDataNo">          [I]     キー：JDATA_NO</param>
    ''' <param name="PO_ErrMsg">           [O]     エラーメッセージ</param>
    ''' <param name="PI_OldCnter">         [I]     検索時のカウンタ。指定がない場合は -1</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        ' Works like Lock_D21_HTU_HD but on D06_JYU_HD, found by JDATA_NO and company: it selects
        ' the row's CNTER under UPDLOCK and compares it with PI_OldCnter, returning 0, -100 when
        ' the counter differs, -150 on Inv and -255 otherwise.
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Lock_D06_JYU_HD = -255

        Try
            PO_ErrMsg = ""

            ' データロック
            strSQL = ""
            ' UPDLOCK holds the row's update lock until the surrounding transaction ends, so the
            ' lock outlasts this statement only while a transaction is open on m_Com01.
            strSQL &= "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " JDATA_NO = " & PI_JDataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            ' データリーダーオープン
            ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(strSQL, ds)
                ' LockErr returns -255 rather than -100 or -150, so callers that reload only on
                ' those two codes treat a row held elsewhere as a plain failure.
                Case Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function       ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                    ' カウンタチェック
                    If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                        ' データヘッダ更新可能
                    Else
                        Lock_D06_JYU_HD = -100
                        PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf &
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                        Exit Function
                    End If
                Case Com01Err.Inv
                    Lock_D06_JYU_HD = -150
                    PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function       ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データヘッダの該当データをロックする
    ''' </summary>
    ''' <param name="PI_KaisyaCd">         [I]     会社コード</param>
    ''' <param name="PI_HDataNo">          [I]     キー：HDATA_NO</param>
    ''' <param name="PO_ErrMsg">           [O]     エラーメッセージ</param>
    ''' <param name="PI_OldCnter">         [I]     検索時のカウンタ。指定がない場合は -1</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Lock_D21_HTU_HD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Lock_D21_HTU_HD = -255

        Try
            PO_ErrMsg = ""

            ' データロック
            strSQL = ""
            ' Selecting CNTER WITH (UPDLOCK) inside the caller's transaction keeps any other
            ' session from taking an update lock on this header until commit or rollback, which is
            ' what joins the counter comparison here and the header update that follows into one
            ' protected step.
            strSQL &= "SELECT CNTER FROM D21_HTU_HD WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " HDATA_NO = " & PI_HDataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            ' データリーダーオープン
            ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(strSQL, ds)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function       ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                    ' カウンタチェック
                    If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                        ' データヘッダ更新可能
                    Else
                        ' PI_OldCnter -1 skips the comparison; otherwise the stored CNTER must
                        ' equal it. A slip read with CNTER 3 whose row another edit has since
                        ' raised to 4 gets -100 and the message that it is being updated
                        ' elsewhere.
                        Lock_D21_HTU_HD = -100
                        PO_ErrMsg = "対象の発注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf &
                                    "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                        Exit Function
                    End If
                Case Com01Err.Inv
                    ' Inv becomes -150, which UpdateOneDenpyo, DeleteOneDenpyo and WriteFromList
                    ' pass up unchanged.
                    Lock_D21_HTU_HD = -150
                    PO_ErrMsg = "対象の発注データは他端末もしくは自端末により削除されています。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の発注データのロックに失敗しました。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function       ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        Finally
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 受注データヘッダを更新する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_JDataNo">       [I]     キー：JDATA_NO</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Update_D06_JYU_HD = -255

        Try
            PO_ErrMsg = ""

            Dim strSQL As String
            strSQL = ""
            strSQL &= "UPDATE D06_JYU_HD SET "
            ' Only the counter rises, so anyone holding the older CNTER fails Lock_D06_JYU_HD with
            ' -100 afterwards; no other column changes.
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            strSQL &= " JDATA_NO = " & PI_JDataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            Select Case m_Com01.RunSql(strSQL, iRecordCount)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                    ' Zero affected rows is an error returning -255, so a JDATA_NO that matches
                    ' nothing is not accepted silently.
                    If iRecordCount <> 0 Then
                        ' 入力情報で更新＝正常終了
                    Else
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                        Exit Function       ' 異常終了(戻り値=-255)
                    End If
                Case Else
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf &
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function       ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データヘッダへ追加する
    ''' </summary>
    ''' <param name="PI_HdStruct">      [I]     更新情報</param>
    ''' <param name="PI_MntYmd">        [I]     更新年月日</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Insert_D21_HTU_HD(ByRef PI_HdStruct As gtypHtuHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Insert_D21_HTU_HD = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO D21_HTU_HD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" HDATA_NO, ")
            sb.AppendLine(" HTU_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" NOUKI_YMD, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SIRSK_NM1, ")
            sb.AppendLine(" SIRSK_NM2, ")
            sb.AppendLine(" GOTANTOU, ")
            sb.AppendLine(" GENKAKE_FL, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" GENBA_CD, ")
            sb.AppendLine(" POST_NO, ")
            sb.AppendLine(" ADR1, ")
            sb.AppendLine(" ADR2, ")
            sb.AppendLine(" TELNO, ")
            sb.AppendLine(" HTU_STATE, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM, ")
            sb.AppendLine(" MEMO, ")
            sb.AppendLine(" FILE_PATH, ")
            sb.AppendLine(" CHECK_FL, ")
            sb.AppendLine(" DENHA_FL, ")
            sb.AppendLine(" TOTAL_KIN, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "', ")
            sb.AppendLine(" " & PI_HdStruct.HDATA_NO & ", ")
            ' HTU_NO is trimmed and right-aligned to nine characters, the same form MakeSqlRead
            ' uses for its HTU_NO range; "123" is stored as six spaces followed by 123.
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.NOUKI_YMD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.SIHSK_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            ' Enum fields are written as their integer values through CInt.
            sb.AppendLine(" " & CInt(PI_HdStruct.GENKAKE_FL) & ", ")
            sb.AppendLine(" " & CInt(PI_HdStruct.TAX_PROC_FL) & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.GENBA_CD, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sb.AppendLine(" " & CInt(PI_HdStruct.HTU_STATE) & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            sb.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.DENHA_FL & ", ")

            ' 計算関連
            Dim lineCnt As Integer = 0
            ' TOTAL_KIN and LINE_CNT are derived here from the lines instead of taken from the
            ' structure, so the stored totals follow the Bd list passed in; lines flagged Del or
            ' with DelChk True are left out.
            Dim totalKin As Decimal = 0
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(ii).KousinSiji <> enmKouSiji.Del Then
                    '税込金額合計
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        ' The total adds ZEIOFF and IKKATUZEI per line: lines of 1000 + 0 and 500
                        ' + 0 plus a tax line of 0 + 150 give 1650.
                        totalKin += PI_HdStruct.Bd(ii).ZEIOFF + PI_HdStruct.Bd(ii).IKKATUZEI
                    End If
                    '行数
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        If PI_HdStruct.Bd(ii).DENKU_CD = "991" Then
                            lineCnt += 1
                        ElseIf PI_HdStruct.Bd(ii).LINE_NO < gunyTAX_LAST_LINE_NO Then
                            lineCnt += 1
                        End If
                    End If
                End If
            Next
            sb.AppendLine(" " & totalKin & ", ")
            sb.AppendLine(" " & lineCnt & ", ")

            ' MNT_PG_ID is the fixed literal 'C22' and MNT_PC_NM comes from gstrTanmatuName, the
            ' same pair every insert and update of D21 and D22 in this class writes.
            sb.AppendLine(" 'C22', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")
            ' TRK_YMD, MNT_YMD and CHG_YMD all get PI_MntYmd on insert; Update_D21_HTU_HD later
            ' rewrites only MNT_YMD and CHG_YMD, so TRK_YMD keeps the value set here.
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' A new header starts at CNTER 0, and each Update_D21_HTU_HD adds one.
            sb.AppendLine(" " & 0 & " ")
            sb.AppendLine(") ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                ' PrKeyErr, LockErr and any other non-Ok result each return -255 with their own
                ' message; only Ok returns 0.
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HdStruct.HDATA_NO & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HdStruct.HDATA_NO & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                    ' 入力情報で追加
                    Return 0       ' 正常終了
                Case Else
                    PO_ErrMsg = "発注データヘッダの追加に失敗しました。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HdStruct.HDATA_NO & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データヘッダを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">      [I]     更新情報</param>
    ''' <param name="PI_MntYmd">        [I]     更新年月日</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Update_D21_HTU_HD(ByRef PI_HdStruct As gtypHtuHd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Update_D21_HTU_HD = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE D21_HTU_HD SET ")
            ' HTU_NO is rewritten on every update, which is how a number renumbered by
            ' UpdateOneDenpyo reaches the table; TRK_YMD is deliberately absent from this SET
            ' list.
            sb.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" SETL_YMD = '" & Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            sb.AppendLine(" DEN_YMD = '" & Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            sb.AppendLine(" NOUKI_YMD = '" & Com06_ForSql(PI_HdStruct.NOUKI_YMD, False) & "', ")
            sb.AppendLine(" SIHSK_CD = '" & Com06_ForSql(PI_HdStruct.SIHSK_CD, False) & "', ")
            sb.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            sb.AppendLine(" SIRSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            sb.AppendLine(" SIRSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            sb.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            sb.AppendLine(" GENKAKE_FL = " & CInt(PI_HdStruct.GENKAKE_FL) & ", ")
            sb.AppendLine(" TAX_PROC_FL = " & CInt(PI_HdStruct.TAX_PROC_FL) & ", ")
            sb.AppendLine(" TAN_CD = '" & Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            sb.AppendLine(" BUKA_CD = '" & Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            sb.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            sb.AppendLine(" TOKSK_CD = '" & Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ")
            sb.AppendLine(" GENBA_CD = '" & Com06_ForSql(PI_HdStruct.GENBA_CD, False) & "', ")
            sb.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sb.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sb.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sb.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sb.AppendLine(" HTU_STATE = " & CInt(PI_HdStruct.HTU_STATE) & ", ")
            sb.AppendLine(" TEKI_CD = '" & Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            sb.AppendLine(" TEKI_NM = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM, False) & "', ")
            sb.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sb.AppendLine(" FILE_PATH = N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            sb.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            sb.AppendLine(" DENHA_FL = " & PI_HdStruct.DENHA_FL & ", ")
            ' 計算関連
            Dim lineCnt As Integer = 0
            ' The total and line count rules are the same as in Insert_D21_HTU_HD; the two loops
            ' must stay identical for an updated slip to store the same totals a new one would.
            Dim totalKin As Decimal = 0
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(ii).KousinSiji <> enmKouSiji.Del Then
                    '税込金額合計
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        totalKin += PI_HdStruct.Bd(ii).ZEIOFF + PI_HdStruct.Bd(ii).IKKATUZEI
                    End If
                    '行数
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        If PI_HdStruct.Bd(ii).DENKU_CD = "991" Then
                            lineCnt += 1
                        ElseIf PI_HdStruct.Bd(ii).LINE_NO < gunyTAX_LAST_LINE_NO Then
                            lineCnt += 1
                        End If
                    End If
                End If
            Next
            sb.AppendLine(" TOTAL_KIN = " & totalKin & ", ")
            sb.AppendLine(" LINE_CNT = " & lineCnt & ", ")
            sb.AppendLine(" MNT_PG_ID = 'C22', ")
            sb.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")
            sb.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" INPMAN = '" & Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' Raising CNTER in the same statement makes every copy of the slip read before this
            ' update fail its next lock with -100.
            sb.AppendLine(" CNTER = (CNTER + 1) ")
            sb.AppendLine("WHERE ")
            ' HDATA_NO and KAISYA_CD identify the row and are never changed by this statement.
            sb.AppendLine(" HDATA_NO = " & PI_HdStruct.HDATA_NO & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HdStruct.HDATA_NO & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                    ' Zero affected rows returns -255 with a no-data message, whereas
                    ' Delete_D21_HTU_HD accepts zero rows.
                    If iRecordCount <> 0 Then
                        ' 入力情報で更新＝正常終了
                        Return 0       ' 正常終了
                    Else
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                                    "(発注データヘッダ　データNo[" & PI_HdStruct.HDATA_NO & "])"
                        Exit Function           ' 異常終了(戻り値=-255)
                    End If
                Case Else
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HdStruct.HDATA_NO & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データヘッダを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Delete_D21_HTU_HD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Delete_D21_HTU_HD = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D21_HTU_HD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" HDATA_NO = " & PI_HDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                ' An Ok result counts as success whatever the affected count, so deleting a header
                ' that is already gone still returns 0.
                Case Com01Err.Ok
                Case Else
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データボディへ追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PI_HtuNo">         [I]     発注番号</param>
    ''' <param name="PI_BdStruct">      [I]     更新する内容を設定した構造体</param>
    ''' <param name="PI_MntYmd">        [I]     更新年月日</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Insert_D22_HTU_BD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByVal PI_HtuNo As String, ByRef PI_BdStruct As gtypHtuBd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Insert_D22_HTU_BD = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO D22_HTU_BD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" HDATA_NO, ")
            sb.AppendLine(" HTU_NO, ")
            sb.AppendLine(" HMEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" JDATA_NO, ")
            sb.AppendLine(" JYU_NO, ")
            sb.AppendLine(" JMEI_SEQ, ")
            sb.AppendLine(" NYUUKA_FL, ")
            sb.AppendLine(" SOUKO_CD, ")
            sb.AppendLine(" HIN_CD, ")
            sb.AppendLine(" HIN_NM1, ")
            sb.AppendLine(" KIKAKU, ")
            sb.AppendLine(" HIN_SYU_CD, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" SUR, ")
            sb.AppendLine(" TANI_NM, ")
            sb.AppendLine(" TANKA, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" NOUKI_YMD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" CHECK_MK, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & Com06_ForSql(PI_KaisyaCd, False) & "', ")
            sb.AppendLine(" " & PI_HDataNo & ", ")
            ' HTU_NO and JYU_NO are padded to nine characters like the header's HTU_NO; an empty
            ' JYU_NO is stored as nine spaces, which SetToStructBd trims back to "".
            sb.AppendLine(" '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.HMEI_SEQ & ", ")
            sb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")
            sb.AppendLine(" " & CInt(PI_BdStruct.NYUUKA_FL) & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")
            sb.AppendLine(" " & PI_BdStruct.SUR & ", ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            sb.AppendLine(" " & PI_BdStruct.KIN & ", ")
            sb.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            sb.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            sb.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.NOUKI_YMD, False) & "', ")
            sb.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            sb.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            sb.AppendLine(" 'C22', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' Each new line starts at CNTER 0, which Update_D22_HTU_BD raises on each rewrite.
            sb.AppendLine(" " & 0 & " ")
            sb.AppendLine(") ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_BdStruct.HMEI_SEQ & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_BdStruct.HMEI_SEQ & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                Case Else
                    PO_ErrMsg = "発注データボディの追加に失敗しました。" & vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_BdStruct.HMEI_SEQ & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データボディを更新する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PI_HtuNo">         [I]     発注番号</param>
    ''' <param name="PI_BdStruct">      [I]     更新する内容を設定した構造体</param>
    ''' <param name="PI_MntYmd">        [I]     更新年月日</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Update_D22_HTU_BD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByVal PI_HtuNo As String, ByRef PI_BdStruct As gtypHtuBd, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Update_D22_HTU_BD = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            ' The row is found by HDATA_NO and HMEI_SEQ, so HMEI_SEQ is the line's fixed identity
            ' while LINE_NO and the other columns can be rewritten.
            sb.AppendLine("UPDATE D22_HTU_BD SET ")
            sb.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" DENKU_CD = '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            sb.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            sb.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            sb.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            sb.AppendLine(" NYUUKA_FL = " & CInt(PI_BdStruct.NYUUKA_FL) & ", ")
            sb.AppendLine(" SOUKO_CD = '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            sb.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            sb.AppendLine(" HIN_NM1 = N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            sb.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            sb.AppendLine(" HIN_SYU_CD = '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            sb.AppendLine(" KAZEI_CD = '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            sb.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            sb.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            sb.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            sb.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            sb.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            sb.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            sb.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            sb.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            sb.AppendLine(" NOUKI_YMD = '" & Com06_ForSql(PI_BdStruct.NOUKI_YMD, False) & "', ")
            sb.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            sb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            sb.AppendLine(" MNT_PG_ID = 'C22', ")
            sb.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")
            sb.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" INPMAN = '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' The line counter is raised but never compared; only the header goes through a lock
            ' and counter check, in UpdateOneDenpyo.
            sb.AppendLine(" CNTER = (CNTER + 1) ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" HDATA_NO = " & PI_HDataNo & " AND ")
            sb.AppendLine(" HMEI_SEQ = " & PI_BdStruct.HMEI_SEQ & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_BdStruct.HMEI_SEQ & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                    ' Zero affected rows returns -255, so an Upd line whose HMEI_SEQ is not stored
                    ' fails the whole update.
                    If iRecordCount <> 0 Then
                        ' 入力情報で更新＝正常終了
                    Else
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_BdStruct.HMEI_SEQ & "])"
                        Exit Function           ' 異常終了(戻り値=-255)
                    End If
                Case Else
                    PO_ErrMsg = "発注データボディの更新に失敗しました。" & vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_BdStruct.HMEI_SEQ & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データボディを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <param name="PI_HMeiSeq">       [I]     削除する発注明細SEQ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Delete_D22_HTU_BD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_HMeiSeq As Integer = -1) As Integer
        Dim iRecordCount As Integer
        Delete_D22_HTU_BD = -255

        Try
            PO_ErrMsg = ""

            Dim strSQL As String
            strSQL = ""
            strSQL &= "DELETE FROM D22_HTU_BD "
            strSQL &= "WHERE "
            strSQL &= " HDATA_NO = " & PI_HDataNo & " AND "
            ' The default -1 removes every line of the slip; any other value removes only the line
            ' with that HMEI_SEQ, and the error text names either that sequence or all lines
            ' accordingly.
            If PI_HMeiSeq <> -1 Then
                strSQL &= " HMEI_SEQ = " & PI_HMeiSeq & " AND "
            End If
            strSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            Select Case m_Com01.RunSql(strSQL, iRecordCount)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    If PI_HMeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf &
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf &
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                Case Else
                    PO_ErrMsg = "発注データボディの更新に失敗しました。"
                    If PI_HMeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf &
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf &
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注入荷履歴を全て削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Delete_D23_HTU_NYUUKA_All(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Delete_D23_HTU_NYUUKA_All = -255

        Try
            PO_ErrMsg = ""

            Dim strSQL As String
            strSQL = ""
            ' Removes every D23_HTU_NYUUKA row of the slip in one statement, with no per-line
            ' choice; an Ok result counts as success even when no row was affected.
            strSQL &= "DELETE FROM D23_HTU_NYUUKA "
            strSQL &= "WHERE "
            strSQL &= " HDATA_NO = " & PI_HDataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            Select Case m_Com01.RunSql(strSQL, iRecordCount)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                Case Else
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。" & vbCrLf &
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データヘッダ履歴へ追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PI_LogKbn">        [I]     履歴区分</param>
    ''' <param name="PI_MntYmd">        [I]     更新年月日</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Insert_DR21_HTU_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByVal PI_LogKbn As genmLogKbn, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Insert_DR21_HTU_HD_LOG = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO DR21_HTU_HD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" HDATA_NO, ")
            sb.AppendLine(" HTU_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" NOUKI_YMD, ")
            sb.AppendLine(" SIHSK_CD, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" SIRSK_NM1, ")
            sb.AppendLine(" SIRSK_NM2, ")
            sb.AppendLine(" GOTANTOU, ")
            sb.AppendLine(" GENKAKE_FL, ")
            sb.AppendLine(" TAX_PROC_FL, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" GENBA_CD, ")
            sb.AppendLine(" POST_NO, ")
            sb.AppendLine(" ADR1, ")
            sb.AppendLine(" ADR2, ")
            sb.AppendLine(" TELNO, ")
            sb.AppendLine(" HTU_STATE, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM, ")
            sb.AppendLine(" MEMO, ")
            sb.AppendLine(" FILE_PATH, ")
            sb.AppendLine(" CHECK_FL, ")
            sb.AppendLine(" DENHA_FL, ")
            sb.AppendLine(" TOTAL_KIN, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" LOG_FL, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")
            ' INSERT ... SELECT copies the header as it is stored at this moment, so the log
            ' reflects the database row rather than PI_HdStruct, and a missing header selects no
            ' row to log.
            sb.AppendLine("SELECT ")
            sb.AppendLine(" HH.KAISYA_CD, ")
            sb.AppendLine(" HH.HDATA_NO, ")
            sb.AppendLine(" HH.HTU_NO, ")
            sb.AppendLine(" HH.SETL_YMD, ")
            sb.AppendLine(" HH.DEN_YMD, ")
            sb.AppendLine(" HH.NOUKI_YMD, ")
            sb.AppendLine(" HH.SIHSK_CD, ")
            sb.AppendLine(" HH.SIRSK_CD, ")
            sb.AppendLine(" HH.SIRSK_NM1, ")
            sb.AppendLine(" HH.SIRSK_NM2, ")
            sb.AppendLine(" HH.GOTANTOU, ")
            sb.AppendLine(" HH.GENKAKE_FL, ")
            sb.AppendLine(" HH.TAX_PROC_FL, ")
            sb.AppendLine(" HH.TAN_CD, ")
            sb.AppendLine(" HH.BUKA_CD, ")
            sb.AppendLine(" HH.JIGYOU_CD, ")
            sb.AppendLine(" HH.TOKSK_CD, ")
            sb.AppendLine(" HH.GENBA_CD, ")
            sb.AppendLine(" HH.POST_NO, ")
            sb.AppendLine(" HH.ADR1, ")
            sb.AppendLine(" HH.ADR2, ")
            sb.AppendLine(" HH.TELNO, ")
            sb.AppendLine(" HH.HTU_STATE, ")
            sb.AppendLine(" HH.TEKI_CD, ")
            sb.AppendLine(" HH.TEKI_NM, ")
            sb.AppendLine(" HH.MEMO, ")
            sb.AppendLine(" HH.FILE_PATH, ")
            sb.AppendLine(" HH.CHECK_FL, ")
            sb.AppendLine(" HH.DENHA_FL, ")
            sb.AppendLine(" HH.TOTAL_KIN, ")
            sb.AppendLine(" HH.LINE_CNT, ")
            ' LOG_FL receives the integer value of PI_LogKbn, written as a quoted string literal.
            sb.AppendLine(" '" & CInt(PI_LogKbn) & "', ")
            sb.AppendLine(" 'C22', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")
            ' TRK_YMD keeps the row's value while MNT_YMD and CHG_YMD take PI_MntYmd, so each log
            ' row carries the time of the change that produced it.
            sb.AppendLine(" HH.TRK_YMD, ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' On Delete INPMAN comes from gstrInpMan instead of the row; for Insert and Update the
            ' row's INPMAN, just written from the structure, is copied.
            If PI_LogKbn = genmLogKbn.Delete Then
                sb.AppendLine(" '" & gstrInpMan & "', ")
            Else
                sb.AppendLine(" HH.INPMAN, ")
            End If
            sb.AppendLine(" HH.CNTER ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D21_HTU_HD AS HH ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" HH.HDATA_NO = " & PI_HDataNo & " AND ")
            sb.AppendLine(" HH.KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                                "(発注履歴データヘッダ　データNo[" & PI_HDataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(発注履歴データヘッダ　データNo[" & PI_HDataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                Case Else
                    PO_ErrMsg = "発注履歴データヘッダの追加に失敗しました。" & vbCrLf &
                                "(発注履歴データヘッダ　データNo[" & PI_HDataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 発注データボディ履歴へ追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">      [I]     会社コード</param>
    ''' <param name="PI_HDataNo">       [I]     キー：HDATA_NO</param>
    ''' <param name="PI_LogKbn">        [I]     履歴区分</param>
    ''' <param name="PI_MntYmd">        [I]     更新年月日</param>
    ''' <param name="PO_ErrMsg">        [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:コミット処理が必要なエラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function Insert_DR22_HTU_BD_LOG_All(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByVal PI_LogKbn As genmLogKbn, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRecordCount As Integer
        Dim iRetc As Com01Err
        Insert_DR22_HTU_BD_LOG_All = -255

        Dim sb As New StringBuilder()

        Try
            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("INSERT INTO DR22_HTU_BD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")       'KAISYA_CD
            sb.AppendLine(" HDATA_NO, ")        'HDATA_NO
            sb.AppendLine(" HTU_NO, ")          'HTU_NO
            sb.AppendLine(" HMEI_SEQ, ")        'HMEI_SEQ
            sb.AppendLine(" LINE_NO, ")         'LINE_NO
            sb.AppendLine(" DENKU_CD, ")        'DENKU_CD
            sb.AppendLine(" JDATA_NO, ")        'JDATA_NO
            sb.AppendLine(" JYU_NO, ")          'JYU_NO
            sb.AppendLine(" JMEI_SEQ, ")        'JMEI_SEQ
            sb.AppendLine(" NYUUKA_FL, ")       'NYUUKA_FL
            sb.AppendLine(" SOUKO_CD, ")        'SOUKO_CD
            sb.AppendLine(" HIN_CD, ")          'HIN_CD
            sb.AppendLine(" HIN_NM1, ")         'HIN_NM1
            sb.AppendLine(" KIKAKU, ")          'KIKAKU
            sb.AppendLine(" HIN_SYU_CD, ")      'HIN_SYU_CD
            sb.AppendLine(" KAZEI_CD, ")        'KAZEI_CD
            sb.AppendLine(" ZEIRIT, ")          'ZEIRIT
            sb.AppendLine(" SUR, ")             'SUR
            sb.AppendLine(" TANI_NM, ")         'TANI_NM
            sb.AppendLine(" TANKA, ")           'TANKA
            sb.AppendLine(" KIN, ")             'KIN
            sb.AppendLine(" ZEIOFF, ")          'ZEIOFF
            sb.AppendLine(" ZEI, ")             'ZEI
            sb.AppendLine(" IKKATUZEI, ")       'IKKATUZEI
            sb.AppendLine(" NOUKI_YMD, ")       'NOUKI_YMD
            sb.AppendLine(" BIKOU, ")           'BIKOU
            sb.AppendLine(" CHECK_MK, ")        'CHECK_MK
            sb.AppendLine(" MNT_PG_ID, ")       'MNT_PG_ID
            sb.AppendLine(" MNT_PC_NM, ")       'MNT_PC_NM
            sb.AppendLine(" TRK_YMD, ")         'TRK_YMD
            sb.AppendLine(" MNT_YMD, ")         'MNT_YMD
            sb.AppendLine(" CHG_YMD, ")         'CHG_YMD
            sb.AppendLine(" INPMAN, ")          'INPMAN
            sb.AppendLine(" CNTER ")            'CNTER
            sb.AppendLine(") ")
            ' Copies every D22_HTU_BD line of the slip in one statement, so the line log holds the
            ' full set of lines at that moment, including lines this save did not change.
            sb.AppendLine("SELECT ")
            sb.AppendLine(" HB.KAISYA_CD, ")
            sb.AppendLine(" HB.HDATA_NO, ")
            sb.AppendLine(" HB.HTU_NO, ")
            sb.AppendLine(" HB.HMEI_SEQ, ")
            sb.AppendLine(" HB.LINE_NO, ")
            sb.AppendLine(" HB.DENKU_CD, ")
            sb.AppendLine(" HB.JDATA_NO, ")
            sb.AppendLine(" HB.JYU_NO, ")
            sb.AppendLine(" HB.JMEI_SEQ, ")
            sb.AppendLine(" HB.NYUUKA_FL, ")
            sb.AppendLine(" HB.SOUKO_CD, ")
            sb.AppendLine(" HB.HIN_CD, ")
            sb.AppendLine(" HB.HIN_NM1, ")
            sb.AppendLine(" HB.KIKAKU, ")
            sb.AppendLine(" HB.HIN_SYU_CD, ")
            sb.AppendLine(" HB.KAZEI_CD, ")
            sb.AppendLine(" HB.ZEIRIT, ")
            sb.AppendLine(" HB.SUR, ")
            sb.AppendLine(" HB.TANI_NM, ")
            sb.AppendLine(" HB.TANKA, ")
            sb.AppendLine(" HB.KIN, ")
            sb.AppendLine(" HB.ZEIOFF, ")
            sb.AppendLine(" HB.ZEI, ")
            sb.AppendLine(" HB.IKKATUZEI, ")
            sb.AppendLine(" HB.NOUKI_YMD, ")
            sb.AppendLine(" HB.BIKOU, ")
            sb.AppendLine(" HB.CHECK_MK, ")
            ' Unlike the header log, MNT_PG_ID and MNT_PC_NM are copied from the line row instead
            ' of being set to 'C22' and gstrTanmatuName.
            sb.AppendLine(" HB.MNT_PG_ID, ")
            sb.AppendLine(" HB.MNT_PC_NM, ")
            sb.AppendLine(" HB.TRK_YMD, ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' INPMAN on Delete comes from gstrInpMan, as in Insert_DR21_HTU_HD_LOG.
            If PI_LogKbn = genmLogKbn.Delete Then
                sb.AppendLine(" '" & gstrInpMan & "', ")
            Else
                sb.AppendLine(" HB.INPMAN, ")
            End If
            sb.AppendLine(" HB.CNTER ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" D22_HTU_BD AS HB ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" HB.HDATA_NO = " & PI_HDataNo & " AND ")
            sb.AppendLine(" HB.KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            iRetc = m_Com01.RunSql(sb.ToString, iRecordCount)
            Select Case iRetc
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                                "(発注履歴データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(発注履歴データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
                Case Com01Err.Ok
                Case Else
                    PO_ErrMsg = "発注履歴データボディの追加に失敗しました。" & vbCrLf &
                                "(発注履歴データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Function           ' 異常終了(戻り値=-255)
            End Select

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 明細リストをPO_Bd、PO_Bd_oldへ設定する・親画面呼び出しメソッド
    ''' </summary>
    ''' <param name="PI_TaxProcFl">       [I]     消費税処理区分</param>
    ''' <param name="PI_TaxHsuFl">        [I]     消費税端数処理区分</param>
    ''' <param name="PI_GenKakeFl">       [I]     現掛区分</param>
    ''' <param name="PI_ZeiCyoseiAri">    [I]     税調整行あり区分(true:あり、false:なし)</param>
    ''' <param name="PI_TotalByZeirit">   [I]     税率別の消費税集計結果</param>
    ''' <param name="PO_Hd">              [O]     ヘッダ(明細構造体を設定)</param>
    ''' <param name="PO_Hd_old">          [I/O]   ヘッダ(旧)(明細構造体を設定)</param>
    ''' <param name="PO_ErrMsg">          [O]     エラーメッセージ</param>
    ''' <returns>0:正常、0以外:エラー</returns>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------------------------
    Public Function SetBdList_DenpyoZei(ByVal PI_TaxProcFl As genmTaxProcFl, ByVal PI_TaxHsuFl As genmTaxHsuFl, ByVal PI_GenKakeFl As genmGenKakeFl,
                                        ByRef PI_ZeiCyoseiAri As Boolean, ByRef PI_TotalByZeirit As List(Of gtypTotalByZeirit),
                                        ByRef PO_Hd As gtypHtuHd, ByRef PO_Hd_old As gtypHtuHd, ByRef PO_ErrMsg As String) As Integer
        ' Prepares PO_Hd.Bd for InsertOneDenpyo or UpdateOneDenpyo: numbers new lines, spreads
        ' each tax total's HasuuZei onto one line, and adds, updates or marks for deletion the tax
        ' lines kept at or past gunyTAX_LAST_LINE_NO. PO_Hd_old is the slip as previously stored,
        ' or a header with HDATA_NO 0 for a new slip.
        Dim iRetc As Integer
        Dim iMaxSeq As Integer
        Dim preBd As New gtypHtuBd
        ' Tax lines are numbered upward from gunyTAX_LAST_LINE_NO, the same boundary that keeps
        ' them out of LINE_CNT and that identifies the old slip's tax lines below.
        Dim iNextLineNo As Integer = gunyTAX_LAST_LINE_NO      ' 追加明細行の行No
        ' Collects copies of the old slip's tax lines so each can be matched to a rate total,
        ' reused, or flagged for deletion.
        Dim lsZeiRec As New List(Of gtypHtuBd)               ' 消費税調整行レコードのリスト
        SetBdList_DenpyoZei = -255

        Try
            PO_ErrMsg = ""

            ' 現時点でのSEQの最大を求める
            iRetc = 0
            ' 旧伝票の最大Seq
            If PO_Hd_old.HDATA_NO <> 0 Then
                ' An old slip with HDATA_NO 0 counts as none: it adds no old maximum and no old
                ' tax lines.
                For ii As Integer = 0 To PO_Hd_old.Bd.Count - 1
                    ' 最大Seq更新
                    If iRetc < PO_Hd_old.Bd(ii).HMEI_SEQ Then
                        iRetc = PO_Hd_old.Bd(ii).HMEI_SEQ
                    End If
                    ' 旧伝票上の消費税調整行レコード取得
                    If PO_Hd_old.Bd(ii).LINE_NO >= gunyTAX_LAST_LINE_NO Then
                        Dim w_gtypHtuBd As New gtypHtuBd
                        w_gtypHtuBd = PO_Hd_old.Bd(ii)
                        lsZeiRec.Add(w_gtypHtuBd)
                    End If
                Next
            End If
            ' 今回追加の伝票の最大Seq
            For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                ' 最大Seq更新
                If iRetc < PO_Hd.Bd(ii).HMEI_SEQ Then
                    iRetc = PO_Hd.Bd(ii).HMEI_SEQ
                End If
            Next
            iMaxSeq = iRetc

            ' 消費税調整行を除く全ての行のSEQを採番する
            For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                Dim bBd As New gtypHtuBd
                If PO_Hd.Bd(ii).DelChk = False Then
                    bBd = PO_Hd.Bd(ii)
                    ' Only lines without DelChk and with HMEI_SEQ 0 get a number; lines already
                    ' numbered keep theirs. The element is copied out, changed and stored back
                    ' because the list indexer returns a copy of the structure.
                    If bBd.HMEI_SEQ = 0 Then
                        iMaxSeq += 1        '追加
                        bBd.HMEI_SEQ = iMaxSeq      'SEQをセット
                    End If
                    PO_Hd.Bd(ii) = bBd
                End If
            Next

            ' 税調整行がない場合、PI_TotalByZeiritを作る
            If PI_ZeiCyoseiAri = False Then
                ' When no tax adjustment rows are given, the totals are rebuilt from the lines of
                ' PO_Hd, and the new list replaces the caller's PI_TotalByZeirit through ByRef.
                PI_TotalByZeirit = New List(Of gtypTotalByZeirit)
                For ii As Integer = 0 To PO_Hd.Bd.Count - 1
                    With PO_Hd.Bd(ii)
                        FK22_AddToTotalByZeirit(PI_TotalByZeirit,
                                    .KAZEI_CD, .KAZEI_RM, .ZEIRIT, .KIN, .ZEIOFF, .ZEI)
                    End With
                Next

                ' 消費税集計を行う
                Call FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, False)
            End If

            ' FK22_CalcDenpyoZei runs with False only after a rebuild, and with True on every
            ' call, on the totals whether rebuilt here or supplied by the caller.
            Call FK22_CalcDenpyoZei(PI_TaxProcFl, PI_TaxHsuFl, PI_TotalByZeirit, True)

            ' In DenSoto and DenUti mode each total's HasuuZei goes onto exactly one line, the
            ' first line without DelChk that has the same KAZEI_CD and ZEIRIT; Exit For then moves
            ' on to the next total.
            If PI_TaxProcFl = genmTaxProcFl.DenSoto OrElse PI_TaxProcFl = genmTaxProcFl.DenUti Then
                If PI_TotalByZeirit.Count > 0 Then
                    For ii As Integer = 0 To PI_TotalByZeirit.Count - 1
                        For jj As Integer = 0 To PO_Hd.Bd.Count - 1
                            If PO_Hd.Bd(jj).DelChk = False Then
                                preBd = PO_Hd.Bd(jj)
                                With preBd
                                    If PI_TotalByZeirit(ii).KAZEI_CD = .KAZEI_CD _
                                        AndAlso PI_TotalByZeirit(ii).ZEIRIT = .ZEIRIT Then
                                        ' In DenUti mode the remainder moves from ZEIOFF to ZEI
                                        ' and the line takes the total's IKKATUZEI: HasuuZei 1 on
                                        ' a line with ZEIOFF 1100 and ZEI 100 gives 1099 and 101.
                                        ' In DenSoto mode only ZEI grows by HasuuZei.
                                        If PI_TaxProcFl = genmTaxProcFl.DenUti Then
                                            .ZEIOFF -= PI_TotalByZeirit(ii).HasuuZei
                                            .ZEI += PI_TotalByZeirit(ii).HasuuZei
                                            .IKKATUZEI = PI_TotalByZeirit(ii).IKKATUZEI
                                        Else
                                            .ZEI += PI_TotalByZeirit(ii).HasuuZei
                                        End If
                                        ' Stored back because preBd is a copy of the list element.
                                        PO_Hd.Bd(jj) = preBd
                                        Exit For
                                    End If
                                End With
                            End If
                        Next
                    Next
                End If
            End If

            ' 今回追加の伝票が伝票伝票で、消費税調整行レコードがあれば追加
            '  税調整行がない場合で、入力枠に消費税調整行が必要な場合も同様
            If PI_TaxProcFl = genmTaxProcFl.DenSoto Then
                Dim DENKU_CD As String = ""
                ' The tax line's DENKU_CD is "975" for a Cash slip and "965" for every other
                ' GENKAKE_FL value.
                Select Case PI_GenKakeFl
                    Case genmGenKakeFl.Cash
                        DENKU_CD = "975"
                    Case Else
                        DENKU_CD = "965"
                End Select
                If PI_TotalByZeirit.Count > 0 Then
                    Dim w_TotalByZeiritSort() As gtypTotalByZeirit
                    ' Sorting by KAZEI_CD then ZEIRIT fixes the order in which tax lines are made
                    ' and numbered, whatever order PI_TotalByZeirit arrived in.
                    w_TotalByZeiritSort = PI_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray
                    For ii As Integer = 0 To w_TotalByZeiritSort.Count - 1
                        Dim bFind As Boolean = False
                        ' A total with ZEIRIT 0 produces no tax line.
                        If w_TotalByZeiritSort(ii).ZEIRIT <> 0 Then
                            preBd = New gtypHtuBd
                            preBd.Initialize()
                            ' 旧伝票に同じ課税区分・税率の税調整行があるか
                            For jj As Integer = 0 To lsZeiRec.Count - 1
                                ' An old tax line with the same KAZEI_CD and ZEIRIT is reused
                                ' whole, keeping its HMEI_SEQ and other stored fields; only the
                                ' fields SetBd_DenSotoLine sets are replaced.
                                If lsZeiRec(jj).KAZEI_CD = w_TotalByZeiritSort(ii).KAZEI_CD AndAlso lsZeiRec(jj).ZEIRIT = w_TotalByZeiritSort(ii).ZEIRIT Then
                                    preBd = lsZeiRec(jj)
                                    bFind = True
                                    Exit For
                                End If
                            Next
                            ' The first total in sorted order takes gunyTAX_LAST_LINE_NO, and each
                            ' later total, whether or not it adds a line, advances the number by
                            ' one.
                            If ii <> 0 Then
                                iNextLineNo += 1
                            End If
                            ' A reused line is flagged Upd so UpdateOneDenpyo rewrites it in
                            ' place; otherwise a new HMEI_SEQ above all existing ones is taken and
                            ' the line is flagged Add. bFind can only be True when an old slip was
                            ' given, since lsZeiRec is empty otherwise.
                            If PO_Hd_old.HDATA_NO <> 0 AndAlso bFind = True Then
                                ' 既存の税調整行を更新
                                preBd.KousinSiji = enmKouSiji.Upd
                                SetBd_DenSotoLine(DENKU_CD, iNextLineNo, w_TotalByZeiritSort(ii), preBd)
                            Else
                                ' 税調整行を追加
                                iMaxSeq += 1
                                preBd.HMEI_SEQ = iMaxSeq
                                preBd.KousinSiji = enmKouSiji.Add
                                SetBd_DenSotoLine(DENKU_CD, iNextLineNo, w_TotalByZeiritSort(ii), preBd)
                            End If
                            ' Reused or new, the tax line is appended to PO_Hd.Bd, so the list
                            ' grows by one line per non-zero rate.
                            PO_Hd.Bd.Add(preBd)
                        End If
                    Next
                End If
                '-------------------------------------------------------------
                ' 税調整行がなくなった場合には削除を行う
                '-------------------------------------------------------------
                For ii As Integer = 0 To lsZeiRec.Count - 1
                    ' After the new tax lines are appended, any old tax line whose HMEI_SEQ no
                    ' longer appears anywhere in PO_Hd.Bd is appended again flagged Del, so
                    ' UpdateOneDenpyo removes it from D22_HTU_BD.
                    Dim DEL_FL As Boolean = True
                    preBd = lsZeiRec(ii)
                    For jj As Integer = 0 To PO_Hd.Bd.Count - 1
                        If preBd.HMEI_SEQ = PO_Hd.Bd(jj).HMEI_SEQ Then
                            DEL_FL = False
                            Exit For
                        End If
                    Next
                    If DEL_FL = True Then
                        preBd.KousinSiji = enmKouSiji.Del
                        PO_Hd.Bd.Add(preBd)
                    End If
                Next
            Else
                ' In every mode other than DenSoto no tax line survives: each old tax line is
                ' appended flagged Del.
                If lsZeiRec.Count > 0 Then
                    For ii As Integer = 0 To lsZeiRec.Count - 1
                        preBd = lsZeiRec(ii)
                        preBd.KousinSiji = enmKouSiji.Del
                        PO_Hd.Bd.Add(preBd)
                    Next
                End If
            End If

            Return 0       ' 正常終了

        Catch ex As Exception
            ' 異常終了(ErrMsg設定)
            Dim oSf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        oSf.GetMethod.ReflectedType.ToString & vbCrLf &
                        oSf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Fills the fields that make a line a tax line for one rate total: LINE_NO, DENKU_CD, HIN_CD
    ''' from gunyZEI_CD, a fixed name, the total's KAZEI_CD, ZEIRIT and IKKATUZEI, and gstrInpMan as
    ''' INPMAN. HMEI_SEQ and KousinSiji are left to the caller, and quantity and amount fields keep
    ''' whatever PO_bd already held.
    ''' </summary>
    Private Sub SetBd_DenSotoLine(
                      ByVal PI_denkuCd As String, ByVal PI_taxLineNo As Integer,
                      ByRef PI_totalZeirit As gtypTotalByZeirit, ByRef PO_bd As gtypHtuBd)

        PO_bd.LINE_NO = PI_taxLineNo                '行No
        PO_bd.DENKU_CD = PI_denkuCd              '伝区
        PO_bd.HIN_CD = gunyZEI_CD                '品名コード
        PO_bd.HIN_NM1 = "消費税"               '商品名
        PO_bd.HIN_SYU_CD = ""                    '品種コード
        PO_bd.KAZEI_CD = PI_totalZeirit.KAZEI_CD    '課税区分
        PO_bd.ZEIRIT = PI_totalZeirit.ZEIRIT        '税率
        ' IKKATUZEI holds the rate's total, which Insert_D21_HTU_HD and Update_D21_HTU_HD add into
        ' TOTAL_KIN; on a new tax line ZEIOFF stays 0 from Initialize, so IKKATUZEI is its whole
        ' contribution.
        PO_bd.IKKATUZEI = PI_totalZeirit.IKKATUZEI  '一括税
        PO_bd.INPMAN = gstrInpMan                '入力者
    End Sub
End Class
