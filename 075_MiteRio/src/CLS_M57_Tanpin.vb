' Reads and maintains rows of the M57_TANPIN table, where each row is one individually numbered
' unit (HIN_CD plus KANRI_NO) of the company FK01.gstrKaiCd, and keeps that unit's opening-stock
' and retirement rows in R31_SOUKO_HIN in step with it. Reads build one joined SELECT in
' FncMakeSqlRead and copy each row into gtypTanpin through SetToStruct. Writes follow a fixed
' order: optional pre-checks, an optional transaction opened on m_Com01, UPDLOCK reads on M52_HIN
' and on the M57 row, the M57 statement itself, then FncKousin_R31_SOUKO_HIN, and finally a commit
' or, in Finally, a rollback. All SQL is built as T-SQL text with string values passed through
' FncSqlStr. The reading and writing functions report failure by an integer code plus a message in
' PO_ErrMsg instead of throwing.
Option Strict On
Option Explicit On

Imports System.Text


''' <summary>
''' 単品マスタのクラス
''' </summary>
''' <remarks></remarks>
Public Class CLS_M57_Tanpin

    Const C_CLASS_NAME As String = "CLS_M57_Tanpin"

    ''' <summary>
    ''' Database gateway used by every query, statement and transaction call in the class; the
    ''' constructor sets it and the methods use it without checking it again.
    ''' </summary>
    Public m_Com01 As Com01
    ''' <summary>
    ''' 単品マスタ操作クラスの初期化
    ''' </summary>
    ''' <param name="PI_Com01">プロジェクト開始時に作ったクラス</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Refusing Nothing here lets every method call m_Com01 directly without its own null
        ' check.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M57_Tanpin初期化エラー  PI_Com01がNothingです")
        End If

        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' SQLの文字列リテラルに埋め込む値の単一引用符をエスケープします。
    ''' </summary>
    ''' <param name="PI_Value">埋め込む値</param>
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        ' Nothing passes straight through, and & turns it into an empty string, so a missing value
        ' is written as ''. Otherwise every single quote is doubled, e.g. O'Neil becomes O''Neil,
        ' so the value stays inside the quoted literal it is placed in.
        If PI_Value Is Nothing Then Return PI_Value
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' マスタ読み込み
    ''' </summary>
    ''' <param name="PI_HinCd">引数(単品マスタの商品コードの値が一致するデータを読み込む）</param>
    ''' <param name="PO_DataList">読み込んだデータを設定する引数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを設定する引数</param>
    ''' <returns>0:正常終了、15:データ無し、それ以外:異常終了（PO_ErrMsgにエラーメッセージ）</returns>
    ''' <remarks></remarks>
    Public Function GetTanpin(ByVal PI_HinCd As String, _
                      ByRef PO_DataList As List(Of gtypTanpin), _
                      ByRef PO_ErrMsg As String) As Integer '引数にクエスチョンを入れるとvalueoftypeがString?になってしまう

        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim udtTmp As New gtypTanpin

        ' Starts at -255 so that every Exit Try that does not set a code reports a general
        ' failure; only the no-data case (15) and the success path overwrite it.
        GetTanpin = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            ' The list is filled in place, so the caller must create it; an existing list is
            ' emptied first so it holds only the rows of this read.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "単品データを設定するリストがNothingです"
                Exit Try
            End If
            ' Cleared before the query runs, so on 15 or on a failure the caller gets an empty
            ' list, not old rows.
            PO_DataList.Clear()

            'SQL作成：単品マスタを読む
            strSQL = String.Empty
            ' An empty management number returns every KANRI_NO of the given product; an empty
            ' PI_HinCd returns every unit of the company.
            strSQL = FncMakeSqlRead(PI_HinCd, "")

            'SQL実行：単品マスタを読む
            ds = New DataSet
            ' Codes below Ok count as a failed read and leave -255; Inv is treated as no matching
            ' rows and gives 15; any other code falls through and the rows of the first table are
            ' copied.
            Select Case m_Com01.ExecuteAdapter(strSQL, ds)
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "単品マスタの読み込みに失敗しました。"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    GetTanpin = 15
                    ds.Dispose()
                    ds = Nothing
                    Exit Try
            End Select

            ' udtTmp is a Structure, so List.Add stores a copy and the same variable can be
            ' reused; SetToStruct re-initializes it for each row, so no field carries over from
            ' the previous row.
            For vntRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                SetToStruct(ds.Tables(0).Rows(vntRow), udtTmp)
                PO_DataList.Add(udtTmp)
            Next

            ds.Dispose()
            ds = Nothing

            GetTanpin = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Errors end here with the code still -255, including a DBNull column that SetToStruct
            ' cannot convert. Frame 0 of a new StackTrace is the current method, so the message
            ' names this class and method.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            'オブジェクト変数 の参照解除
            Try
                ' Handles the paths that left by Exit Try or an exception while ds was still set;
                ' the success and no-data paths have already disposed it and set it to Nothing.
                If Not ds Is Nothing Then ds.Dispose()
            Catch ex As Exception
                '無視
            End Try

        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Copies one joined row from FncMakeSqlRead into the structure; every column named here must
    ''' be present in that SELECT, most from M57.* and the names from the joined tables. A DBNull in
    ''' any column makes CStr, CDec, CInt or CDate throw, which the calling method turns into -255.
    ''' Both timestamps are formatted as yyyy/MM/dd HH:mm:ss with invariant culture, the same text
    ''' FncInsert and FncUpdate later write back when TRK_YMD or MNT_YMD is non-empty.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypTanpin)

        ' Resets every field first, including KousinSiji and jokyakuSoukoCd, which no column
        ' supplies, so values from an earlier use of the same variable do not survive.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.HIN_CD = CStr(.Item("HIN_CD"))
            PO_Struct.HIN_NM = CStr(.Item("HIN_NM"))
            PO_Struct.HIN_RM = CStr(.Item("HIN_RM"))
            PO_Struct.KIZAI_FL = CType(.Item("KIZAI_FL"), FKDef.genmKizaiFl)
            PO_Struct.KANRI_NO = CStr(.Item("KANRI_NO"))
            PO_Struct.ST_KAZN_YMD = CStr(.Item("ST_KAZN_YMD"))
            PO_Struct.SOUKO_CD = CStr(.Item("SOUKO_CD"))
            PO_Struct.SOUKO_RM = CStr(.Item("SOUKO_RM"))
            PO_Struct.ZAIKO_KIN = CDec(.Item("ZAIKO_KIN"))
            PO_Struct.SYUTOKU_YMD = CStr(.Item("SYUTOKU_YMD"))
            PO_Struct.SYUTOKU_KIN = CDec(.Item("SYUTOKU_KIN"))
            PO_Struct.TAIYO_NENSU = CInt(.Item("TAIYO_NENSU"))
            PO_Struct.JOKYAKU_YMD = CStr(.Item("JOKYAKU_YMD"))
            PO_Struct.MAKER_NM = CStr(.Item("MAKER_NM"))
            PO_Struct.MODEL_NM = CStr(.Item("MODEL_NM"))
            PO_Struct.SERIAL_NO = CStr(.Item("SERIAL_NO"))
            PO_Struct.SHOP_NM = CStr(.Item("SHOP_NM"))
            PO_Struct.SYOZOKU_JIGYOU_CD = CStr(.Item("SYOZOKU_JIGYOU_CD"))
            PO_Struct.SYOZOKU_JIGYOU_RM = CStr(.Item("SYOZOKU_JIGYOU_RM"))
            PO_Struct.CAR_SYU_FL = CType(.Item("CAR_SYU_FL"), FKDef.genmCarSyuFl)
            PO_Struct.CAR_KEI_FL = CType(.Item("CAR_KEI_FL"), FKDef.genmCarKeiFl)
            PO_Struct.CAR_LISENCE_NO = CStr(.Item("CAR_LISENCE_NO"))
            PO_Struct.CAR_NAME = CStr(.Item("CAR_NAME"))
            PO_Struct.CAR_COLOR = CStr(.Item("CAR_COLOR"))
            PO_Struct.COMMENT = CStr(.Item("COMMENT"))
            PO_Struct.SOUKO_CD_NOW = CStr(.Item("SOUKO_CD_NOW"))
            PO_Struct.SOUKO_RM_NOW = CStr(.Item("SOUKO_RM_NOW"))
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With

    End Sub

    ''' <summary>
    ''' 単品のマスタ読み込み
    ''' </summary>
    ''' <param name="PI_HinCd">引数(単品マスタの商品コードの値が一致するデータを読み込む</param>
    ''' <param name="PO_Ds">読み込んだデータを設定する引数</param>
    ''' <param name="PI_TableNm">テーブル名称を指定（TrayファイルにTable名称設定する場合に使用する）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを設定する引数</param>
    ''' <returns>0:正常終了、-255:異常終了、15：データ無し(PO_ErrMsgにエラーメッセージ）</returns>
    ''' <remarks></remarks>
    Public Function GetTanpin(ByVal PI_HinCd As String, _
                              ByRef PO_Ds As DataSet, _
                              ByRef PI_TableNm As String, _
                              ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String
        GetTanpin = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            ' The caller owns this DataSet and must supply it; the rows are loaded into it under
            ' PI_TableNm and this method neither clears nor disposes it.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "単品データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL作成：単品マスタを読む
            strSQL = String.Empty
            ' Same SELECT as the list overload, with no management-number filter.
            strSQL = FncMakeSqlRead(PI_HinCd, "")

            'SQL実行：単品マスタを読む
            Select Case m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
                ' Below Ok gives -255 with a message, Inv gives 15 with an empty message, and any
                ' other code counts as success.
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "単品マスタの読み込みに失敗しました。"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    GetTanpin = 15
                    Exit Try
            End Select

            GetTanpin = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name

        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' 単品のマスタ読み込みをするSqlの文字列を作成します。
    ''' </summary>
    ''' <param name="PI_HinCd">引数の文字列（空文字可）</param>
    ''' <param name="PI_KanriCd">管理番号（空文字可）</param>
    Private Function FncMakeSqlRead(ByVal PI_HinCd As String, ByVal PI_KanriCd As String) As String

        ' Builds the SELECT shared by both GetTanpin overloads and GetOneTanpin. The product
        ' master is INNER JOINed, so a unit whose HIN_CD has no M52_HIN row for the company is not
        ' returned. The office and both warehouse joins are LEFT JOINs wrapped in IsNull, so a
        ' missing name comes back as an empty string rather than DBNull, which CStr in SetToStruct
        ' could not convert.
        Dim strSQL As New StringBuilder

        strSQL.Length = 0
        strSQL.AppendLine()
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" M57.*, ")
        strSQL.AppendLine(" M52.HIN_NM, ")
        strSQL.AppendLine(" M52.HIN_RM, ")
        strSQL.AppendLine(" M52.KIZAI_FL, ")
        strSQL.AppendLine(" IsNull(M20.JIGYOU_RM, '') AS SYOZOKU_JIGYOU_RM, ")
        strSQL.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
        strSQL.AppendLine(" IsNull(M50_NOW.SOUKO_RM, '') AS SOUKO_RM_NOW ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M57_TANPIN AS M57 ")
        strSQL.AppendLine("INNER JOIN M52_HIN AS M52 ON ")
        ' Every joined table is limited to the same company code as the unit itself, so codes
        ' shared across companies never match another company's names.
        strSQL.AppendLine(" M52.HIN_CD = M57.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        strSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        strSQL.AppendLine(" M20.JIGYOU_CD = M57.SYOZOKU_JIGYOU_CD AND M20.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
        strSQL.AppendLine(" M50.SOUKO_CD = M57.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        ' M50_SOUKO is joined twice under different aliases, once for the registered warehouse
        ' SOUKO_CD and once for the current warehouse SOUKO_CD_NOW, giving SOUKO_RM and
        ' SOUKO_RM_NOW.
        strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50_NOW ON ")
        strSQL.AppendLine(" M50_NOW.SOUKO_CD = M57.SOUKO_CD_NOW AND M50_NOW.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        strSQL.AppendLine("WHERE ")
        ' Each optional condition ends in AND so the company condition that always follows closes
        ' the clause. KANRI_NO is added only when HIN_CD is given: ('A01','') yields HIN_CD =
        ' 'A01' AND KAISYA_CD = ..., while ('','X') ignores X and keeps only the company
        ' condition.
        If PI_HinCd <> "" Then
            strSQL.AppendLine(" M57.HIN_CD = '" & FncSqlStr(PI_HinCd) & "' AND ")
            If PI_KanriCd <> "" Then
                strSQL.AppendLine(" M57.KANRI_NO = N'" & FncSqlStr(PI_KanriCd) & "' AND ")
            End If
        End If
        ' The company condition is always present, so even an empty product code never reads
        ' another company's units.
        strSQL.AppendLine(" M57.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        ' Sorted by product, then management number, so list readers and GetOneTanpin see a stable
        ' order.
        strSQL.AppendLine("ORDER BY M57.HIN_CD ASC, M57.KANRI_NO ASC ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' 単品の１レコード分のマスタ読み込み
    ''' </summary>
    ''' <param name="PI_HinCd">引数(単品マスタの商品コードの値を設定します）</param>
    ''' <param name="PI_KanriCd">引数(単品マスタの管理番号の値を設定します）</param>
    ''' <param name="PO_Data">読み込んだデータを設定する引数</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを設定する引数</param>
    ''' <returns>0:正常終了、15:データ無し、それ以外:異常終了（PO_ErrMsgにエラーメッセージ）</returns>
    ''' <remarks></remarks>
    Public Function GetOneTanpin(ByVal PI_HinCd As String, _
                                 ByVal PI_KanriCd As String, _
                      ByRef PO_Data As gtypTanpin, _
                      ByRef PO_ErrMsg As String) As Integer '引数にクエスチョンを入れるとvalueoftypeがString?になってしまう

        Dim strSQL As String
        Dim ds As DataSet = Nothing

        GetOneTanpin = -255

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""
            ' PO_Data is reset before the read, so on 15 or any failure the caller receives an
            ' initialized structure rather than stale values.
            PO_Data.Initialize()

            'SQL作成：単品マスタを読む
            strSQL = String.Empty
            ' Both keys narrow the SELECT; if PI_HinCd is empty the management number is ignored,
            ' the whole company is read and only the first row is kept.
            strSQL = FncMakeSqlRead(PI_HinCd, PI_KanriCd)

            'SQL実行：単品マスタを読む
            ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(strSQL, ds)
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "単品マスタの読み込みに失敗しました。"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    GetOneTanpin = 15
                    ds.Dispose()
                    ds = Nothing
                    Exit Try
            End Select
            ' Only the first row is taken; with both keys given, the row for that HIN_CD and
            ' KANRI_NO is the one returned. Inv was handled above, so here at least one row is
            ' expected.
            SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()
            ds = Nothing

            GetOneTanpin = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            'オブジェクト変数 の参照解除
            Try
                If Not ds Is Nothing Then ds.Dispose()
            Catch ex As Exception
                '無視
            End Try

        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' Inserts one unit and its ledger rows. Returns 0 on success; -100 when the product is missing
    ''' or not unit-managed, or the primary key already exists; -115 on a lock error during the
    ''' insert; -255 otherwise, always with PO_ErrMsg set. When PI_CanCommit is False the caller's
    ''' transaction is used and this method neither commits nor rolls back, so the caller must undo
    ''' partial work on a non-zero result.
    ''' </summary>
    Public Function FncInsert(ByRef PI_Struct As gtypTanpin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim cmt As Boolean = False
        Dim strSql As New StringBuilder
        FncInsert = -255

        Dim tmpInt As Integer

        Try
            '----------------------------------------
            '初期化
            '----------------------------------------
            PO_ErrMsg = ""

            '----------------------------------------
            ' 事前チェック処理
            '----------------------------------------
            tmpInt = CheckCd_Lower(PI_Struct.HIN_CD, PI_Struct.KANRI_NO, PO_ErrMsg)
            ' CheckCd_Lower runs before any transaction or lock. A negative result stops the
            ' insert with FncInsert still -255; for -100, a KANRI_NO that differs only in letter
            ' case from a stored one, the message is replaced with one naming the product. An
            ' exact duplicate passes this check and is left to the insert, whose PrKeyErr case
            ' reports it.
            If tmpInt < 0 Then
                If tmpInt = -100 Then
                    PO_ErrMsg = "商品コード [" & PI_Struct.HIN_CD.Trim() & "] には大文字・小文字違いの同じ" & FK01.gstrKIKAKU_TITLE & "が登録済みのため、この" & FK01.gstrKIKAKU_TITLE & "は登録できません"
                End If
                Exit Try
            End If

            '----------------------------------------
            '今回トランザクション中でなければトランザクションを開始する。
            '今回トランザクション中を示すフラグに"トランザクション中"を設定する。

            '若しくは

            '既にトランザクション中の場合には、デッドロック(複数の処理が
            '互いに相手が処理を終え、ロックが開放されることを
            'ぶつかってしまうこと)を避けるためテーブルロックのみを行う。
            '今回トランザクション中を示すフラグは"独自トランザクション
            'ではない"(False)とする。 
            '----------------------------------------
            If PI_CanCommit = True Then

                ' This method owns a transaction only when the caller allows a commit; cmt records
                ' that one was really started, so Finally rolls back only a transaction this call
                ' began.
                rtn = m_Com01.BeginTrans()
                If rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    cmt = True
                End If
            End If

            '商品マスタをロック
            tmpInt = FncLock_M52_HIN(PI_Struct.HIN_CD, PO_ErrMsg)
            If tmpInt <> 0 Then
                ' The lock function's own code (-100 for a missing or non-unit product, -255
                ' otherwise) becomes the insert's result.
                FncInsert = tmpInt
                Exit Try
            End If

            ' Blanks the car fields for non-car equipment before they are written; PI_Struct is
            ' ByRef, so the caller's copy changes too.
            SubKoumokuTyosei(PI_Struct)
            'InsertするSQL文字列を作成
            strSql.Length = 0
            strSql.AppendLine("INSERT INTO M57_TANPIN (")
            strSql.AppendLine(" KAISYA_CD,")
            strSql.AppendLine(" HIN_CD,")
            strSql.AppendLine(" KANRI_NO,")
            strSql.AppendLine(" ST_KAZN_YMD,")
            strSql.AppendLine(" SOUKO_CD,")
            strSql.AppendLine(" ZAIKO_KIN,")
            strSql.AppendLine(" SYUTOKU_YMD,")
            strSql.AppendLine(" SYUTOKU_KIN,")
            strSql.AppendLine(" TAIYO_NENSU,")
            strSql.AppendLine(" JOKYAKU_YMD,")
            strSql.AppendLine(" MAKER_NM,")
            strSql.AppendLine(" MODEL_NM,")
            strSql.AppendLine(" SERIAL_NO,")
            strSql.AppendLine(" SHOP_NM,")
            strSql.AppendLine(" SYOZOKU_JIGYOU_CD,")
            strSql.AppendLine(" CAR_SYU_FL,")
            strSql.AppendLine(" CAR_KEI_FL,")
            strSql.AppendLine(" CAR_LISENCE_NO,")
            strSql.AppendLine(" CAR_NAME,")
            strSql.AppendLine(" CAR_COLOR,")
            strSql.AppendLine(" COMMENT,")
            strSql.AppendLine(" SOUKO_CD_NOW, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") VALUES (")
            ' The company code comes from FK01.gstrKaiCd, not from the structure, so a unit is
            ' always inserted for the current company.
            strSql.AppendLine("'" & FK01.gstrKaiCd & "', ")
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.HIN_CD) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.KANRI_NO) & "', ")
            ' The opening-stock date is raised to FK01.gunyZAIKO_KAISI_YMD when the trimmed value
            ' compares lower as text, which includes an empty date; otherwise the given date is
            ' stored.
            If PI_Struct.ST_KAZN_YMD.Trim() < FK01.gunyZAIKO_KAISI_YMD Then
                strSql.AppendLine("'" & FK01.gunyZAIKO_KAISI_YMD & "', ")
            Else
                strSql.AppendLine("'" & FncSqlStr(PI_Struct.ST_KAZN_YMD) & "', ")
            End If
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.SOUKO_CD) & "', ")
            strSql.AppendLine("'" & PI_Struct.ZAIKO_KIN & "', ")
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.SYUTOKU_YMD) & "', ")
            strSql.AppendLine(PI_Struct.SYUTOKU_KIN & ", ")
            strSql.AppendLine(PI_Struct.TAIYO_NENSU & ", ")
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.JOKYAKU_YMD) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.MAKER_NM) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.MODEL_NM) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.SERIAL_NO) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.SHOP_NM) & "', ")
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.SYOZOKU_JIGYOU_CD) & "', ")
            strSql.AppendLine(CInt(PI_Struct.CAR_SYU_FL) & ", ")
            strSql.AppendLine(CInt(PI_Struct.CAR_KEI_FL) & ", ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.CAR_LISENCE_NO) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.CAR_NAME) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.CAR_COLOR) & "', ")
            strSql.AppendLine("N'" & FncSqlStr(PI_Struct.COMMENT) & "', ")
            ' The current-warehouse column SOUKO_CD_NOW starts out with the same value as
            ' SOUKO_CD.
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.SOUKO_CD) & "', ")
            ' Blank timestamps fall back to the server time from FK01.gcnnMain.GetSvrTime;
            ' non-blank ones are written as given, e.g. the yyyy/MM/dd HH:mm:ss text SetToStruct
            ' produced.
            If PI_Struct.TRK_YMD <> "" Then
                strSql.AppendLine("'" & FncSqlStr(PI_Struct.TRK_YMD) & "', ")
            Else
                strSql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_Struct.MNT_YMD <> "" Then
                strSql.AppendLine("'" & FncSqlStr(PI_Struct.MNT_YMD) & "', ")
            Else
                strSql.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If
            strSql.AppendLine("'" & FncSqlStr(PI_Struct.INPMAN) & "', ")
            ' CNTER starts at 0 for a new row; FncUpdate increments it and FncLockMyRec compares
            ' it.
            strSql.AppendLine("0 ")
            strSql.AppendLine(") ")

            'SQL実行：追加処理
            Select Case m_Com01.RunSql(strSql.ToString, 0)
                ' PrKeyErr maps to -100 and LockErr to -115; any other non-Ok code leaves -255.
                ' All three leave through Finally, which rolls back when this call began the
                ' transaction.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    FncInsert = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    FncInsert = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "単品マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
            End Select

            ' The ledger rows are written after the M57 row exists, because
            ' FncInsert_R31_SOUKO_HIN copies its values from M57_TANPIN with INSERT ... SELECT. A
            ' retirement row is added only when JOKYAKU_YMD is set, and its warehouse is
            ' PI_Struct.jokyakuSoukoCd as passed in, since this method does not run
            ' FncZaikoSuCheck.
            tmpInt = FncKousin_R31_SOUKO_HIN(PI_Struct, PO_ErrMsg)
            ' A ledger failure ends the insert with -255 and the ledger's message, even when the
            ' ledger function itself returned -100 or -115.
            If tmpInt < 0 Then
                Exit Try
            End If

            '----------------------------------------
            ' 今回トランザクション中を示すフラグが"トランザクション中"なら
            ' コミットして、フラグにON(トランザクション中)以外を設定する。
            '
            '  今回トランザクション中を示すフラグの意味については、
            '    BeginTransメソッド呼び出し
            ' および
            '    ModeCompleteプロパティ
            ' を参照してください。
            '----------------------------------------
            If PI_CanCommit = True Then
                ' Commits only when this call opened the transaction; clearing cmt keeps Finally
                ' from rolling back afterwards.
                m_Com01.Commit()
                cmt = False
            End If

            ' Return 0 sets the function result before Finally runs, so the rollback test there
            ' sees 0 and skips.
            Return 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' A rollback needs all three: a non-zero result, a caller that allowed this method to
            ' own the transaction, and a transaction this call actually began.
            If FncInsert <> 0 And PI_CanCommit = True And cmt = True Then
                m_Com01.RollBack()
                cmt = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 単品の更新(１行だけ）
    ''' </summary>
    ''' <param name="PI_Struct">更新したい単品１行分</param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>0:正常終了</remarks>
    Public Function FncUpdate(ByRef PI_Struct As gtypTanpin, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim cmt As Boolean = False
        Dim intDataCnt As Integer
        Dim strSql As New StringBuilder
        Dim tmpInt As Integer
        ' Results: 0 on success; -100 from the product lock or from a CNTER mismatch; -150 when
        ' the row was deleted; -115 on a lock error during the UPDATE; otherwise -255 with
        ' PO_ErrMsg set. A -100 from the retirement checks is not passed on: FncUpdate stays -255
        ' and keeps the check's message.
        FncUpdate = -255


        Try
            '----------------------------------------
            ' 初期化
            '----------------------------------------
            PO_ErrMsg = ""

            '----------------------------------------
            '今回トランザクション中でなければトランザクションを開始する。
            '今回トランザクション中を示すフラグに"トランザクション中"を設定する。

            '若しくは

            '既にトランザクション中の場合には、デッドロック(複数の処理が
            '互いに相手が処理を終え、ロックが開放されることを
            'ぶつかってしまうこと)を避けるためテーブルロックのみを行う。
            '今回トランザクション中を示すフラグは"独自トランザクション
            'ではない"(False)とする。 
            '----------------------------------------
            If PI_CanCommit = True Then

                ' As in FncInsert, a transaction is begun only when this call may commit;
                ' otherwise the caller's transaction holds the locks taken below.
                rtn = m_Com01.BeginTrans()
                If rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    cmt = True
                End If
            End If

            ' Retirement checks run only when a retirement date is set, and inside this call's
            ' transaction when it owns one. FncHenkZanCheck blocks while shipments are still
            ' unreturned.
            If PI_Struct.JOKYAKU_YMD.Trim <> "" Then
                tmpInt = FncHenkZanCheck(PI_Struct, PO_ErrMsg)
                If tmpInt < 0 Then
                    Exit Try
                End If
                If tmpInt = 15 Then
                    FncUpdate = -105
                    Exit Try
                End If
            End If


            ' FncZaikoSuCheck demands a stock of exactly one on the retirement date and stores the
            ' warehouse holding it in PI_Struct.jokyakuSoukoCd, which FncKousin_R31_SOUKO_HIN
            ' later writes on the retirement row, so it must run before that call.
            If PI_Struct.JOKYAKU_YMD.Trim <> "" Then
                tmpInt = FncZaikoSuCheck(PI_Struct, PO_ErrMsg)
                If tmpInt < 0 Then
                    Exit Try
                End If
                If tmpInt = 15 Then
                    FncUpdate = -105
                    Exit Try
                End If
            End If


            '商品マスタをロック
            tmpInt = FncLock_M52_HIN(PI_Struct.HIN_CD, PO_ErrMsg)
            If tmpInt <> 0 Then
                FncUpdate = tmpInt
                Exit Try
            End If


            '自テーブルのロック
            tmpInt = FncLockMyRec(PI_Struct, PO_ErrMsg, PI_Struct.CNTER)
            If tmpInt <> 0 Then
                FncUpdate = tmpInt
                Exit Try
            End If

            ' Car fields are blanked for non-car equipment here as well, so the caller's copy
            ' changes before the UPDATE is built.
            SubKoumokuTyosei(PI_Struct)
            strSql.Length = 0
            'UpdateするSQL文字列の作成
            strSql.AppendLine("UPDATE M57_TANPIN SET ")
            ' Same opening-date rule as the insert: a date lower than FK01.gunyZAIKO_KAISI_YMD,
            ' including an empty one, is replaced by it.
            If PI_Struct.ST_KAZN_YMD.Trim() < FK01.gunyZAIKO_KAISI_YMD Then
                strSql.AppendLine(" ST_KAZN_YMD = '" & FK01.gunyZAIKO_KAISI_YMD & "', ")
            Else
                strSql.AppendLine(" ST_KAZN_YMD = '" & FncSqlStr(PI_Struct.ST_KAZN_YMD) & "', ")
            End If
            strSql.AppendLine(" SOUKO_CD = '" & FncSqlStr(PI_Struct.SOUKO_CD) & "', ")
            ' Numeric fields are written unquoted; the product code, management number, TRK_YMD
            ' and SOUKO_CD_NOW are not in the SET list and keep their stored values.
            strSql.AppendLine(" ZAIKO_KIN = " & PI_Struct.ZAIKO_KIN & ", ")
            strSql.AppendLine(" SYUTOKU_YMD = '" & FncSqlStr(PI_Struct.SYUTOKU_YMD) & "', ")
            strSql.AppendLine(" SYUTOKU_KIN = " & PI_Struct.SYUTOKU_KIN & ", ")
            strSql.AppendLine(" TAIYO_NENSU = " & PI_Struct.TAIYO_NENSU & ", ")
            strSql.AppendLine(" JOKYAKU_YMD = '" & FncSqlStr(PI_Struct.JOKYAKU_YMD) & "', ")
            strSql.AppendLine(" MAKER_NM = N'" & FncSqlStr(PI_Struct.MAKER_NM) & "', ")
            strSql.AppendLine(" MODEL_NM = N'" & FncSqlStr(PI_Struct.MODEL_NM) & "', ")
            strSql.AppendLine(" SERIAL_NO = N'" & FncSqlStr(PI_Struct.SERIAL_NO) & "', ")
            strSql.AppendLine(" SHOP_NM = N'" & FncSqlStr(PI_Struct.SHOP_NM) & "', ")
            strSql.AppendLine(" SYOZOKU_JIGYOU_CD = '" & FncSqlStr(PI_Struct.SYOZOKU_JIGYOU_CD) & "', ")
            strSql.AppendLine(" CAR_SYU_FL = " & CInt(PI_Struct.CAR_SYU_FL) & ", ")
            strSql.AppendLine(" CAR_KEI_FL = " & CInt(PI_Struct.CAR_KEI_FL) & ", ")
            strSql.AppendLine(" CAR_LISENCE_NO = N'" & FncSqlStr(PI_Struct.CAR_LISENCE_NO) & "', ")
            strSql.AppendLine(" CAR_NAME = N'" & FncSqlStr(PI_Struct.CAR_NAME) & "', ")
            strSql.AppendLine(" CAR_COLOR = N'" & FncSqlStr(PI_Struct.CAR_COLOR) & "', ")
            strSql.AppendLine(" COMMENT = N'" & FncSqlStr(PI_Struct.COMMENT) & "', ")
            ' MNT_YMD falls back to the server time when blank; TRK_YMD is never changed by an
            ' update.
            If PI_Struct.MNT_YMD <> "" Then
                strSql.AppendLine(" MNT_YMD = '" & FncSqlStr(PI_Struct.MNT_YMD) & "', ")
            Else
                strSql.AppendLine(" MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If
            strSql.AppendLine(" INPMAN = '" & FncSqlStr(PI_Struct.INPMAN) & "', ")
            ' The counter is incremented in the database itself, so a caller that saves the same
            ' unit again must re-read the row first, or its old CNTER fails the version check with
            ' -100.
            strSql.AppendLine(" CNTER = (CNTER + 1) ")
            strSql.AppendLine("WHERE ")
            ' The WHERE clause targets exactly one row by product, management number and company;
            ' this method cannot move a unit to another key.
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            'SQL実行：更新処理
            Select Case m_Com01.RunSql(strSql.ToString, intDataCnt)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    FncUpdate = -115
                    Exit Try
                ' Any other non-Ok code ends with -255 and a message naming the unit.
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "単品マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
            End Select

            ' Anything other than exactly one affected row is treated as a failure and ends with
            ' -255, rolled back when this call owns the transaction.
            If intDataCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                Exit Try
            End If

            ' Rewrites the opening-stock ledger row from the just-updated M57 values and adds,
            ' updates or removes the retirement row according to JOKYAKU_YMD.
            tmpInt = FncKousin_R31_SOUKO_HIN(PI_Struct, PO_ErrMsg)
            If tmpInt < 0 Then
                Exit Try
            End If

            '倉庫別在庫一覧(M57_TANPIN.SOUKO_CD_NOW)の更新
            tmpInt = FK01.FK01_Update_M57_TANPIN_SoukoNow(PI_Struct.HIN_CD, PI_Struct.KANRI_NO, PO_ErrMsg, "", 0)
            If tmpInt < 0 Then
                Exit Try
            End If

            '----------------------------------------
            ' 今回トランザクション中を示すフラグが"トランザクション中"なら
            ' コミットして、フラグにON(トランザクション中)以外を設定する。
            '
            '  今回トランザクション中を示すフラグの意味については、
            '    BeginTransメソッド呼び出し
            ' および
            '    ModeCompleteプロパティ
            ' を参照してください。
            '----------------------------------------
            If PI_CanCommit = True Then
                ' Commit and clear cmt, as in FncInsert, only when this call began the
                ' transaction.
                m_Com01.Commit()
                cmt = False
            End If

            Return 0

        Catch ex As Exception
            'システム・コード設定
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally

            ' Same rollback rule as FncInsert: non-zero result, ownership allowed, and a
            ' transaction actually begun here.
            If FncUpdate <> 0 And PI_CanCommit = True And cmt = True Then
                m_Com01.RollBack()
                cmt = False
            End If

        End Try
    End Function

    ''' <summary>
    ''' 単品の削除(１行だけ）
    ''' </summary>
    ''' <param name="PI_HinCd">削除したい単品の商品コード</param>
    ''' <param name="PI_kanriNo">削除したい単品の管理番号</param>
    ''' <param name="PI_CanCommit"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>0:正常終了</remarks>
    Public Function FncDelete(ByRef PI_HinCd As String, ByRef PI_KanriNo As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim cmt As Boolean = False
        Dim strSql As New StringBuilder
        Dim tmpInt As Integer
        Dim udtTmp As New gtypTanpin
        ' Results: 0 on success; -100, -150 or -255 from the row lock; -115 on a lock error during
        ' the DELETE; otherwise -255. Only the two key values are needed; the structure passed on
        ' to the checks and the ledger update is built here from them.
        FncDelete = -255

        Try
            PO_ErrMsg = ""
            udtTmp.Initialize()
            udtTmp.HIN_CD = PI_HinCd
            udtTmp.KANRI_NO = PI_KanriNo
            ' KousinSiji = Del makes FncKousin_R31_SOUKO_HIN remove ledger rows instead of
            ' inserting or updating them; JOKYAKU_YMD stays empty from Initialize, so the
            ' retirement step never adds a row.
            udtTmp.KousinSiji = MstDef.defKousin.Del
            '----------------------------------------
            ' 事前チェック処理
            '----------------------------------------
            tmpInt = FncDeleteCheck(udtTmp, PO_ErrMsg)
            If tmpInt < 0 Then
                Exit Try
            End If

            If tmpInt = 15 Then
                FncDelete = -105
                Exit Try
            End If

            '----------------------------------------
            '今回トランザクション中でなければトランザクションを開始する。
            '今回トランザクション中を示すフラグに"トランザクション中"を設定する。

            '若しくは

            '既にトランザクション中の場合には、デッドロック(複数の処理が
            '互いに相手が処理を終え、ロックが開放されることを
            'ぶつかってしまうこと)を避けるためテーブルロックのみを行う。
            '今回トランザクション中を示すフラグは"独自トランザクション
            'ではない"(False)とする。 
            '----------------------------------------
            If PI_CanCommit = True Then

                ' Same transaction ownership rule as FncInsert and FncUpdate.
                rtn = m_Com01.BeginTrans()
                If rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    cmt = True
                End If
            End If

            '自テーブルのロック
            tmpInt = FncLockMyRec(udtTmp, PO_ErrMsg)
            If tmpInt <> 0 Then
                FncDelete = tmpInt
                Exit Try
            End If

            strSql.Length = 0
            'DeleteするSQL文字列の作成
            strSql.AppendLine("DELETE FROM M57_TANPIN ")
            strSql.AppendLine("WHERE ")
            ' Deletes exactly the one unit identified by product, management number and company.
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(udtTmp.HIN_CD) & "' AND ")
            strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(udtTmp.KANRI_NO) & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            'SQL実行：削除処理
            Select Case m_Com01.RunSql(strSql.ToString, 0)
                ' LockErr gives -115; any other non-Ok code leaves -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & udtTmp.HIN_CD & "]、管理番号[" & udtTmp.KANRI_NO & "])"
                    FncDelete = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "単品マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & udtTmp.HIN_CD & "]、管理番号[" & udtTmp.KANRI_NO & "])"
                    Exit Try
            End Select

            '倉庫別商品累計更新処理を実行
            tmpInt = FncKousin_R31_SOUKO_HIN(udtTmp, PO_ErrMsg)
            If tmpInt < 0 Then
                Exit Try
            End If
            '----------------------------------------
            ' 今回トランザクション中を示すフラグが"トランザクション中"なら
            ' コミットして、フラグにON(トランザクション中)以外を設定する。
            '
            '  今回トランザクション中を示すフラグの意味については、
            '    BeginTransメソッド呼び出し
            ' および
            '    ModeCompleteプロパティ
            ' を参照してください。
            '----------------------------------------
            If PI_CanCommit = True Then
                ' Commit and clear cmt only when this call began the transaction; Finally then
                ' sees 0 and skips the rollback.
                m_Com01.Commit()
                cmt = False
            End If

            FncDelete = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            ' Same rollback rule as the other writers.
            If FncDelete <> 0 And PI_CanCommit = True And cmt = True Then
                m_Com01.RollBack()
                cmt = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' 単品の１レコードロック処理
    ''' </summary>
    ''' <param name="PI_Struct">ロックしたいレコードの主キーを指定すること</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを設定する引数</param>
    ''' <param name="PI_OldCnter">既にDB内の更新回数がこの値と異なっている場合、別ユーザで更新済み</param>
    ''' <returns>正常終了(OK:0)、ロック失敗、既に削除されている他（PO_ErrMsgにエラーメッセージ）</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByRef PI_Struct As gtypTanpin, _
                                     ByRef PO_ErrMsg As String, _
                                          Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing
        ' Reads CNTER WITH (UPDLOCK), which holds an update lock on the row until the surrounding
        ' transaction ends; outside a transaction the lock lasts only for the statement.
        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("SELECT CNTER FROM M57_TANPIN WITH (UPDLOCK) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
            ' Results: LockErr gives -255, Inv (row gone) gives -150, Ok with a differing counter
            ' gives -100, any other code gives -255; Ok with a matching or omitted counter returns
            ' 0. E.g. a row read with CNTER 3 and since saved by another process now holds 4, so 4
            ' <> 3 gives -100.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の処理により既に削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    FncLockMyRec = -150
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' -1 is the default meaning no comparison; it is also the CNTER value
                    ' gtypTanpin.Initialize sets, so FncDelete and unread structures only test
                    ' existence.
                    If PI_OldCnter <> -1 Then
                        'INSERTではなくUPDATEの時
                        If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                            FncLockMyRec = -100
                            Exit Try
                        End If
                    End If
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(単品マスタ　商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
            End Select

            ' Disposed and set to Nothing on success, so Finally has nothing left to dispose.
            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception
            'システム・コード設定
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' Disposal errors are ignored so they cannot replace the result or message already
                ' set.
                If Not ds Is Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' 商品マスタのロック処理
    ''' </summary>
    ''' <param name="PI_HinCd">ロックしたいレコードのHIN_CD</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを設定する引数</param>
    ''' <returns>正常終了(OK:0)、ロック失敗、既に削除されている他（PO_ErrMsgにエラーメッセージ）</returns>
    ''' <remarks></remarks>
    Public Function FncLock_M52_HIN(ByRef PI_HinCd As String, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing
        ' Locks the product row and checks TANPIN_FL. Results: 0 when the product exists with
        ' TANPIN_FL = 1; -100 when it is missing or has any other flag value; -255 on lock error,
        ' other codes or exceptions.
        FncLock_M52_HIN = -255

        Try
            PO_ErrMsg = ""
            strSql.Length = 0
            ' The UPDLOCK on the product row lasts until the caller's transaction ends, so every
            ' writer that calls this first waits here for another writer on the same product.
            strSql.AppendLine("SELECT TANPIN_FL FROM M52_HIN WITH (UPDLOCK) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_HinCd) & "' AND ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため読み込みできません。（商品マスタ　商品コード[" & PI_HinCd & "]）"
                    Exit Try

                ' A missing product gives -100, which FncInsert and FncUpdate pass on as their own
                ' result.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "指定された商品は登録されていません。商品コード[" & PI_HinCd & "]"
                    FncLock_M52_HIN = -100
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' Any TANPIN_FL other than 1, e.g. 0, means the product is not managed by unit
                    ' and may not be given unit rows.
                    If CInt(ds.Tables(0).Rows(0).Item("TANPIN_FL")) <> 1 Then
                        PO_ErrMsg = "単品管理しない商品が指定されています。商品コード[" & PI_HinCd & "]"
                        FncLock_M52_HIN = -100
                        Exit Try
                    End If

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。（商品マスタ　商品コード[" & PI_HinCd & "]）"
                    Exit Try
            End Select

            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception
            'システム・コード設定
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Non-car equipment keeps no car data: unless KIZAI_FL is Car, the car type and contract are
    ''' reset to None and the licence number, name and colour to empty. FncInsert and FncUpdate both
    ''' call it just before building their SQL, so these values are what gets stored. KIZAI_FL
    ''' itself comes from the caller's structure, filled by SetToStruct from M52_HIN.
    ''' </summary>
    Public Sub SubKoumokuTyosei(ByRef PI_Struct As gtypTanpin)
        If PI_Struct.KIZAI_FL <> FKDef.genmKizaiFl.Car Then
            PI_Struct.CAR_SYU_FL = FKDef.genmCarSyuFl.None
            PI_Struct.CAR_KEI_FL = FKDef.genmCarKeiFl.None
            PI_Struct.CAR_LISENCE_NO = ""
            PI_Struct.CAR_NAME = ""
            PI_Struct.CAR_COLOR = ""

        End If
    End Sub


    ''' <summary>
    ''' Keeps two R31_SOUKO_HIN rows in step with one unit, each read first WITH (UPDLOCK) to lock
    ''' it and learn whether it exists. Opening stock: missing and deleting, skip; missing
    ''' otherwise, insert; present and deleting, delete; present otherwise, update from M57.
    ''' Retirement: missing without JOKYAKU_YMD, nothing; missing with a date, insert; present
    ''' without a date, delete; present with a date, update. Returns 0, -115 on a lock error during
    ''' a delete, otherwise -255; a helper's own code is not passed on.
    ''' </summary>
    Public Function FncKousin_R31_SOUKO_HIN(ByRef PI_Struct As gtypTanpin, ByRef PO_ErrMsg As String) As Integer
        '存在チェックをして、削除か挿入を行うので、ロックもかける
        Dim rtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing
        FncKousin_R31_SOUKO_HIN = -255
        Try
            PO_ErrMsg = ""

            '商品種別分類＝開始在庫
            strSql.Length = 0
            strSql.AppendLine("SELECT CNTER FROM R31_SOUKO_HIN WITH (UPDLOCK) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            ' The enum is concatenated as its numeric value, so the SQL compares HIN_SYU_BNR
            ' against that number.
            strSql.AppendLine(" HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
            ' LockErr and any unlisted code end with -255; Inv and Ok choose between insert,
            ' delete, update or skip below.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                                    "]、管理番号[" & PI_Struct.KANRI_NO & _
                                                    "]、開始在庫)"
                    Exit Try

                Case Com01Def.Com01Err.Inv
                    '存在しないので単品が削除される時以外は新規追加
                    If PI_Struct.KousinSiji = MstDef.defKousin.Del Then
                        ' A unit being deleted that has no opening-stock row has nothing to remove
                        ' here, so control jumps straight to the retirement step.
                        GoTo Kousin_R31_SOUKO_HIN
                    End If

                    ' The insert copies its values from M57_TANPIN, so it must follow the M57
                    ' insert or update; a failure ends the method with -255 and the helper's
                    ' message.
                    If FncInsert_R31_SOUKO_HIN(PI_Struct, FKDef.genmHinSyuBnr.SystemUse_KaisiZai, PO_ErrMsg) < 0 Then
                        Exit Try
                    Else
                        GoTo Kousin_R31_SOUKO_HIN
                    End If

                Case Com01Def.Com01Err.Ok

                    '存在するので単品が削除される時は、それを削除(Update対象ではなくなる為)
                    If PI_Struct.KousinSiji = MstDef.defKousin.Del Then
                        ' This delete has no HIN_SYU_BNR condition, so it clears every ledger row
                        ' of this product and management number for the company, not only the
                        ' opening-stock row.
                        strSql.Length = 0
                        strSql.AppendLine("DELETE FROM R31_SOUKO_HIN ")
                        strSql.AppendLine("WHERE ")
                        strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
                        strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
                        strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                        'SQL実行：削除処理
                        Select Case m_Com01.RunSql(strSql.ToString, 0)
                            Case Com01Def.Com01Err.LockErr
                                PO_ErrMsg = "他の処理で処理中のため、処理ができませんでした。"
                                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                                    "]、管理番号[" & PI_Struct.KANRI_NO & _
                                                    "]、開始在庫)"
                                ' Lock error during the delete gives -115; other failures leave
                                ' -255.
                                FncKousin_R31_SOUKO_HIN = -115
                                Exit Try
                            Case Is <> Com01Def.Com01Err.Ok
                                PO_ErrMsg = "倉庫別商品累計の削除に失敗しました。"
                                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                                    "]、管理番号[" & PI_Struct.KANRI_NO & _
                                                    "]、開始在庫)"
                                Exit Try
                        End Select

                    Else
                        'Update
                        If FncUpdate_R31_SOUKO_HIN(PI_Struct, FKDef.genmHinSyuBnr.SystemUse_KaisiZai, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                    End If

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & _
                                        "]、開始在庫)"
                    Exit Try
            End Select

' Reached by GoTo or by falling out of the opening-stock step without error; the retirement step
' always runs next.
Kousin_R31_SOUKO_HIN:

            '商品種別分類＝除却
            strSql.Length = 0
            ' Same locked existence test, now for the retirement classification.
            strSql.AppendLine("SELECT CNTER FROM R31_SOUKO_HIN WITH (UPDLOCK) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            strSql.AppendLine(" HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_Jokyaku & " AND ")
            strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                                    "]、管理番号[" & PI_Struct.KANRI_NO & _
                                                    "]、除却)"
                    Exit Try

                Case Com01Def.Com01Err.Inv
                    '存在しないので除却日がない時は、何もしない
                    If PI_Struct.JOKYAKU_YMD.Trim() = "" Then
                        GoTo Owari_Kousin_R31_SOUKO_HIN
                    End If

                    ' A new retirement row takes its warehouse from PI_Struct.jokyakuSoukoCd,
                    ' which FncZaikoSuCheck sets during FncUpdate; an empty value is written as
                    ' ''.
                    If FncInsert_R31_SOUKO_HIN(PI_Struct, FKDef.genmHinSyuBnr.SystemUse_Jokyaku, PO_ErrMsg) < 0 Then
                        Exit Try
                    Else
                        GoTo Owari_Kousin_R31_SOUKO_HIN
                    End If

                Case Com01Def.Com01Err.Ok

                    '存在するので除却日入力が取り消された時は、削除(Update対象ではなくなる為)
                    If PI_Struct.JOKYAKU_YMD.Trim() = "" Then
                        strSql.Length = 0
                        strSql.AppendLine("DELETE FROM R31_SOUKO_HIN ")
                        strSql.AppendLine("WHERE ")
                        strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
                        strSql.AppendLine(" KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
                        strSql.AppendLine(" HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_Jokyaku & " AND ")
                        strSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                        'SQL実行：削除処理
                        Select Case m_Com01.RunSql(strSql.ToString, 0)
                            Case Com01Def.Com01Err.LockErr
                                PO_ErrMsg = "他の処理で処理中のため、処理ができませんでした。"
                                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                                    "]、管理番号[" & PI_Struct.KANRI_NO & _
                                                    "]、除却)"
                                ' Lock error during the delete gives -115.
                                FncKousin_R31_SOUKO_HIN = -115
                                Exit Try
                            Case Is <> Com01Def.Com01Err.Ok
                                PO_ErrMsg = "倉庫別商品累計の削除に失敗しました。"
                                PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                                    "]、管理番号[" & PI_Struct.KANRI_NO & _
                                                    "]、除却)"
                                Exit Try
                        End Select

                    Else
                        'Update
                        If FncUpdate_R31_SOUKO_HIN(PI_Struct, FKDef.genmHinSyuBnr.SystemUse_Jokyaku, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If

                    End If

                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & _
                                        "]、除却)"
                    Exit Try
            End Select

' Common success exit of both steps.
Owari_Kousin_R31_SOUKO_HIN:

            Return 0

        Catch ex As Exception
            'システム・コード設定
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Adds one system ledger row by INSERT ... SELECT from the unit's M57_TANPIN row, so that row
    ''' must already be saved; if none matches, the SELECT supplies nothing to insert. Opening stock
    ''' records quantity 1 at SOUKO_CD on ST_KAZN_YMD with ZAIKO_KIN as ZEIOFF; retirement records
    ''' quantity -1 at jokyakuSoukoCd on JOKYAKU_YMD with amount 0. Returns 0, -100 on a duplicate
    ''' key, -115 on a lock error, -255 otherwise.
    ''' </summary>
    Public Function FncInsert_R31_SOUKO_HIN(ByRef PI_Struct As gtypTanpin, _
                                            ByRef PI_HinSyuBnr As FKDef.genmHinSyuBnr, _
                                            ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New StringBuilder
        FncInsert_R31_SOUKO_HIN = -255

        Try
            PO_ErrMsg = ""

            ' Only the opening-stock and retirement classifications are accepted; any other value
            ' ends with -255 before SQL is built.
            If PI_HinSyuBnr <> FKDef.genmHinSyuBnr.SystemUse_KaisiZai AndAlso _
               PI_HinSyuBnr <> FKDef.genmHinSyuBnr.SystemUse_Jokyaku Then
                PO_ErrMsg = "システムエラー。単品管理クラスの倉庫商品累計更新　PI_HinSyuBnr引数には、開始在庫か除却のどちらかを指定してください"
                Exit Try
            End If

            strSql.Length = 0
            strSql.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            strSql.AppendLine(" KAISYA_CD,")
            strSql.AppendLine(" SOUKO_CD,")
            strSql.AppendLine(" HIN_CD,")
            strSql.AppendLine(" DEN_YMD,")
            strSql.AppendLine(" INOUT_YMD,")
            strSql.AppendLine(" DEN_BNR_CD,")
            strSql.AppendLine(" DATA_NO,")
            strSql.AppendLine(" MEI_SEQ,")
            strSql.AppendLine(" KANRI_NO,")
            strSql.AppendLine(" DENKU_CD,")
            strSql.AppendLine(" HIN_SYU_BNR,")
            strSql.AppendLine(" SUR,")
            strSql.AppendLine(" ZEIOFF,")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") ")
            strSql.AppendLine(" SELECT ")
            '会社コードはここで設定
            strSql.AppendLine("'" & FK01.gstrKaiCd & "', ")
            ' The SELECT list must follow the INSERT column list exactly: company, warehouse,
            ' product, both dates, DEN_BNR_CD, DATA_NO, MEI_SEQ, KANRI_NO, DENKU_CD,
            ' classification, SUR, ZEIOFF, then the record fields. The slip fields are fixed to ''
            ' or 0 because these rows come from no slip.
            If PI_HinSyuBnr = FKDef.genmHinSyuBnr.SystemUse_KaisiZai Then
                '倉庫コード
                strSql.AppendLine(" SOUKO_CD,")
                '商品コード
                strSql.AppendLine(" HIN_CD,")
                '伝票日付
                strSql.AppendLine(" ST_KAZN_YMD,")
                '入出庫日付
                strSql.AppendLine(" ST_KAZN_YMD,")
                '伝票番号分類コード（空文字セット）
                strSql.AppendLine(" '',")
                '伝票連番(0セット)
                strSql.AppendLine(" 0,")
                '明細連番
                strSql.AppendLine(" 0,")
                '管理番号
                strSql.AppendLine(" KANRI_NO,")
                '伝票区分コード（空文字セット）
                strSql.AppendLine(" '',")
                '商品種別分類(開始在庫)
                strSql.AppendLine(FKDef.genmHinSyuBnr.SystemUse_KaisiZai & ",")
                '数量
                strSql.AppendLine(" 1,")
                '金額
                strSql.AppendLine(" ZAIKO_KIN,")
            Else
                '倉庫コード
                strSql.AppendLine(" '" & FncSqlStr(PI_Struct.jokyakuSoukoCd) & "',")
                '商品コード
                strSql.AppendLine(" HIN_CD,")
                '伝票日付
                strSql.AppendLine(" JOKYAKU_YMD,")
                '入出庫日付
                strSql.AppendLine(" JOKYAKU_YMD,")
                '伝票番号分類コード（空文字セット）
                strSql.AppendLine(" '',")
                '伝票連番(0セット)
                strSql.AppendLine(" 0,")
                '明細連番
                strSql.AppendLine(" 0,")
                '管理番号
                strSql.AppendLine(" KANRI_NO,")
                '伝票区分コード（空文字セット）
                strSql.AppendLine(" '',")
                '商品種別分類(除却)
                strSql.AppendLine(FKDef.genmHinSyuBnr.SystemUse_Jokyaku & ",")
                '数量
                strSql.AppendLine(" -1,")
                '金額
                strSql.AppendLine(" 0,")
            End If
            ' TRK_YMD and MNT_YMD both copy M57.MNT_YMD, so the new ledger row carries the unit's
            ' last-saved time; INPMAN is copied too and CNTER starts at 0.
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" 0 ")
            strSql.AppendLine(" FROM ")
            strSql.AppendLine(" M57_TANPIN ")
            strSql.AppendLine(" WHERE ")
            ' The source row is selected by product, management number and company, at most one
            ' unit.
            strSql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            'SQL実行：追加処理
            Select Case m_Com01.RunSql(strSql.ToString, 0)
                ' A duplicate key returns -100 at once; lock errors give -115 and other failures
                ' -255.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の処理で同じ主キーをもつデータが登録されたため追加できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & _
                                        "]、商品種別分類[" & CInt(PI_HinSyuBnr) & "])"
                    Return -100
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、追加ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & _
                                        "]、商品種別分類[" & CInt(PI_HinSyuBnr) & "])"
                    FncInsert_R31_SOUKO_HIN = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "倉庫別商品累計の追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            'システム・コード設定
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Rewrites one existing ledger row from the saved M57 row with a T-SQL UPDATE ... FROM join.
    ''' Opening stock takes warehouse, both dates and ZEIOFF from M57; retirement takes the
    ''' warehouse from PI_Struct.jokyakuSoukoCd, the dates from JOKYAKU_YMD, and sets ZEIOFF to 0.
    ''' SUR is not in the SET list, so the 1 or -1 written at insert stays. Returns 0, -115 on a
    ''' lock error, -255 otherwise.
    ''' </summary>
    Public Function FncUpdate_R31_SOUKO_HIN(ByRef PI_Struct As gtypTanpin, _
                                            ByRef PI_HinSyuBnr As FKDef.genmHinSyuBnr, _
                                            ByRef PO_ErrMsg As String) As Integer
        Dim strSql As New StringBuilder
        FncUpdate_R31_SOUKO_HIN = -255

        Try
            PO_ErrMsg = ""

            ' Same classification guard as the insert helper.
            If PI_HinSyuBnr <> FKDef.genmHinSyuBnr.SystemUse_KaisiZai AndAlso _
               PI_HinSyuBnr <> FKDef.genmHinSyuBnr.SystemUse_Jokyaku Then
                PO_ErrMsg = "システムエラー。単品管理クラスの倉庫商品累計更新　PI_HinSyuBnr引数には、開始在庫か除却のどちらかを指定してください"
                Exit Try
            End If

            strSql.Length = 0
            strSql.AppendLine("UPDATE R31_SOUKO_HIN SET ")

            If PI_HinSyuBnr = FKDef.genmHinSyuBnr.SystemUse_KaisiZai Then
                strSql.AppendLine(" SOUKO_CD = M57.SOUKO_CD,")
                strSql.AppendLine(" DEN_YMD = M57.ST_KAZN_YMD,")
                strSql.AppendLine(" INOUT_YMD = M57.ST_KAZN_YMD,")
                strSql.AppendLine(" ZEIOFF = M57.ZAIKO_KIN,")
            Else
                strSql.AppendLine(" SOUKO_CD = '" & FncSqlStr(PI_Struct.jokyakuSoukoCd) & "',")
                strSql.AppendLine(" DEN_YMD = M57.JOKYAKU_YMD,")
                strSql.AppendLine(" INOUT_YMD = M57.JOKYAKU_YMD,")
                strSql.AppendLine(" ZEIOFF = 0,")
            End If
            ' Record fields follow the unit's last save, and the row's own counter is incremented.
            strSql.AppendLine(" MNT_YMD = M57.MNT_YMD, ")
            strSql.AppendLine(" INPMAN = M57.INPMAN, ")
            strSql.AppendLine(" CNTER = R31.CNTER + 1 ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" R31_SOUKO_HIN AS R31 ")
            strSql.AppendLine("INNER JOIN M57_TANPIN AS M57 ON ")
            strSql.AppendLine(" M57.HIN_CD = R31.HIN_CD AND ")
            strSql.AppendLine(" M57.KANRI_NO = R31.KANRI_NO AND ")
            ' The join matches on product and management number and limits M57 to the company;
            ' R31's own company condition is in the WHERE clause.
            strSql.AppendLine(" M57.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" R31.HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" R31.KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            ' Only the row of the requested classification is changed; the other ledger row of the
            ' same unit is untouched.
            strSql.AppendLine(" R31.HIN_SYU_BNR = " & PI_HinSyuBnr & " AND ")
            strSql.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            'SQL実行：更新処理
            Select Case m_Com01.RunSql(strSql.ToString, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、更新できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & _
                                        "]、商品種別分類[" & CInt(PI_HinSyuBnr) & "])"
                    FncUpdate_R31_SOUKO_HIN = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "倉庫別商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫別商品累計　商品コード[" & PI_Struct.HIN_CD & _
                                        "]、管理番号[" & PI_Struct.KANRI_NO & _
                                        "]、商品種別分類[" & CInt(PI_HinSyuBnr) & "])"
                    Exit Try
            End Select
            Return 0

        Catch ex As Exception
            'システム・コード設定
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 単品削除時のチェック
    ''' </summary>
    ''' <param name="PI_Struct">削除したい単品１行分</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>0:true,0以外：false</remarks>
    Public Function FncDeleteCheck(ByRef PI_Struct As gtypTanpin, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim udtCheck As typDelCheck
        Dim ListCheck As New List(Of typDelCheck)
        Dim rtn As Com01Def.Com01Err
        ' Refuses deletion while any listed transaction table still refers to the unit. Returns 0
        ' when no listed table has a matching row; otherwise -255 with a message naming the first
        ' table that has one, or whose query failed.
        FncDeleteCheck = -255
        Try
            PO_ErrMsg = ""

            '末端テーブルの使用チェック

            'データテーブル名,データテーブル日本語名,親キー、キーカラム、キーカラム（パラメータで渡ってきた値の設定）
            udtCheck = New typDelCheck : udtCheck.SetValue("D02_MIT_BD", "見積データ", "HIN_CD", "KIKAKU")
            ListCheck.Add(udtCheck)

            udtCheck = New typDelCheck : udtCheck.SetValue("D07_JYU_BD", "受注データ", "HIN_CD", "KIKAKU")
            ListCheck.Add(udtCheck)

            udtCheck = New typDelCheck : udtCheck.SetValue("D12_URI_BD", "売上データ", "HIN_CD", "KIKAKU")
            ListCheck.Add(udtCheck)

            udtCheck = New typDelCheck : udtCheck.SetValue("D42_NYUSYU_BD", "入出庫データ", "HIN_CD", "KIKAKU")
            ListCheck.Add(udtCheck)

            udtCheck = New typDelCheck : udtCheck.SetValue("D54_KENSYU_BD", "検収データ", "HIN_CD", "KIKAKU")
            ListCheck.Add(udtCheck)

            udtCheck = New typDelCheck : udtCheck.SetValue("D56_SEIBI_BD", "整備完了データ", "HIN_CD", "KIKAKU")
            ListCheck.Add(udtCheck)

            ' Tables are checked in list order and the first hit stops the loop, e.g. a unit found
            ' in both D07_JYU_BD and D12_URI_BD is reported with the D07_JYU_BD entry's name.
            For vntRow As Integer = 0 To ListCheck.Count - 1

                strSql.Length = 0
                ' Table and column names come from the fixed list above and are placed into the
                ' SQL unquoted; only the key values go through FncSqlStr.
                strSql.AppendLine("SELECT " & ListCheck(vntRow).ColNm & " FROM " & ListCheck(vntRow).tblNm & " WHERE ")
                strSql.AppendLine(" " & ListCheck(vntRow).ColNm_Oya & " = '" & FncSqlStr(PI_Struct.HIN_CD) & "' ")
                strSql.AppendLine(" AND " & ListCheck(vntRow).ColNm & " = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' ")
                strSql.AppendLine(" AND KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ds = New DataSet
                rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
                Select Case rtn
                    ' Ok means at least one row was found, which blocks the deletion; Inv means
                    ' none, and the loop moves to the next table.
                    Case Com01Def.Com01Err.Ok
                        PO_ErrMsg = "この単品は" & ListCheck(vntRow).tblJpnNm & "で使用されているため削除できません"
                        PO_ErrMsg = PO_ErrMsg & "(商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                        Exit Try

                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = ListCheck(vntRow).tblJpnNm & "での使用チェックに失敗しました"
                        PO_ErrMsg = PO_ErrMsg & "(商品コード[" & PI_Struct.HIN_CD & "]、管理番号[" & PI_Struct.KANRI_NO & "])"
                        Exit Try
                End Select

                ds.Dispose()

            Next

            Return 0
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 返品見込み残チェック処理
    ''' </summary>
    ''' <param name="PI_Struct">除却日を登録したい単品１行分</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>0:true,0以外：false</remarks>
    Public Function FncHenkZanCheck(ByRef PI_Struct As gtypTanpin, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing
        ' Blocks a retirement date while the unit still has shipments not marked as returned.
        ' Returns 0 when none are found, -100 when at least one exists, -255 when the query fails
        ' or throws.
        FncHenkZanCheck = -255

        Try
            PO_ErrMsg = ""

            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" SYUKKA.JDATA_NO ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine("D08_SYUKKA AS SYUKKA ")
            ' Although HIN_SYU is LEFT JOINed, the WHERE condition on HIN_SYU.HIN_SYU_BNR drops
            ' shipments whose product type has no M62 row, because a comparison with NULL is never
            ' true; only types classified at or above Syukka count.
            strSql.AppendLine("LEFT JOIN M62_HIN_SYU AS HIN_SYU ON ")
            strSql.AppendLine(" HIN_SYU.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND ")
            strSql.AppendLine(" HIN_SYU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" SYUKKA.HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" SYUKKA.KIKAKU = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            strSql.AppendLine(" HIN_SYU.HIN_SYU_BNR >= " & FKDef.genmHinSyuBnr.Syukka & " AND ")
            ' HEN_SUMI_FL = 0 keeps only shipments not yet marked as returned.
            strSql.AppendLine(" SYUKKA.HEN_SUMI_FL = 0 AND ")
            strSql.AppendLine(" SYUKKA.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSql.Append(" ORDER BY ")
            strSql.Append(" SYUKKA.HIN_CD ")
            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
            Select Case rtn
                ' Any matching row is enough to refuse the retirement date.
                Case Com01Def.Com01Err.Ok
                    '返却残が存在する時はNG
                    PO_ErrMsg = "商品コード[" & PI_Struct.HIN_CD & "]、単品管理番号[" & PI_Struct.KANRI_NO & "] は未返却があるため、除却日を登録できません"
                    FncHenkZanCheck = -100
                    Exit Try

                Case Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "返却残のチェックに失敗しました(商品コード[" & PI_Struct.HIN_CD & "]、単品管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
            End Select

            ds.Dispose()
            Return 0
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Allows a retirement date only when the unit's stock on that date is exactly one and one
    ''' warehouse holds it. Ledger rows from FK01.gunyZAIKO_KAISI_YMD up to JOKYAKU_YMD are summed
    ''' per warehouse. The warehouse whose sum is 1 is stored in PI_Struct.jokyakuSoukoCd for the
    ''' retirement ledger row. Returns 0, -100 when the check fails, -255 on query failure.
    ''' </summary>
    Public Function FncZaikoSuCheck(ByRef PI_Struct As gtypTanpin, _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Def.Com01Err
        Dim strSql As New StringBuilder
        Dim ds As DataSet = Nothing
        FncZaikoSuCheck = -255

        Try
            PO_ErrMsg = ""
            ' Cleared first so a warehouse from an earlier call cannot survive a failed check.
            PI_Struct.jokyakuSoukoCd = ""
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" R31.SOUKO_CD, SUM(R31.SUR) AS SUR ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine("R31_SOUKO_HIN AS R31 ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" R31.HIN_CD = '" & FncSqlStr(PI_Struct.HIN_CD) & "' AND ")
            strSql.AppendLine(" R31.KANRI_NO = N'" & FncSqlStr(PI_Struct.KANRI_NO) & "' AND ")
            ' DEN_YMD is compared with text literals, and both bounds are inclusive.
            strSql.AppendLine(" R31.DEN_YMD >= '" & FK01.gunyZAIKO_KAISI_YMD & "' AND ")
            strSql.AppendLine(" R31.DEN_YMD <= '" & FncSqlStr(PI_Struct.JOKYAKU_YMD) & "' AND ")
            strSql.AppendLine(" R31.DENKU_CD <> 'E13' AND ")
            strSql.AppendLine(" R31.DENKU_CD <> 'E12' AND ")
            ' Retirement rows are left out, so re-saving a unit that is already retired still sees
            ' its stock of one instead of zero; DENKU_CD E12 and E13 rows are left out as well.
            strSql.AppendLine(" R31.HIN_SYU_BNR <> " & FKDef.genmHinSyuBnr.SystemUse_Jokyaku & " AND ")
            strSql.AppendLine(" R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSql.AppendLine("GROUP BY R31.SOUKO_CD ")
            strSql.AppendLine("ORDER BY R31.SOUKO_CD ")


            ds = New DataSet
            rtn = m_Com01.ExecuteAdapter(strSql.ToString, ds)
            Select Case rtn
                ' Inv (no ledger rows at all in the range) sums to 0 and fails the check below.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    ' Total of all per-warehouse sums, compared with 1 after the loop.
                    Dim sumSur As Decimal = 0
                    ' Examples: warehouse A sums to 1 and B to 0, total 1 and jokyakuSoukoCd A,
                    ' which passes; A 1 and B 1 total 2 and fail the first test; A 2 and B -1
                    ' total 1 but no warehouse equals 1, so the second test fails; A 1, B 1, C -1
                    ' total 1 and keep B, the last match in SOUKO_CD order.
                    For vntRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        sumSur = sumSur + CDec(ds.Tables(0).Rows(vntRow).Item("SUR"))
                        If CDec(ds.Tables(0).Rows(vntRow).Item("SUR")) = 1 Then
                            PI_Struct.jokyakuSoukoCd = CStr(ds.Tables(0).Rows(vntRow).Item("SOUKO_CD"))
                        End If
                    Next

                    ' The total must be exactly 1; a retirement stored on a stock of 0 or 2 is
                    ' refused with the total shown in the message.
                    If sumSur <> 1 Then
                        '在庫数が1ではない時はNG
                        PO_ErrMsg = "商品コード[" & PI_Struct.HIN_CD & "]、単品管理番号[" & PI_Struct.KANRI_NO & "] は除却日の在庫数が" & sumSur.ToString(FK01.gstrFmtSurSyosuDisp) & "のため除却日を登録できません。（在庫数が１の場合のみ、除却日を登録できます）"
                        FncZaikoSuCheck = -100
                        Exit Try
                    End If
                    ' A total of 1 without any single warehouse at 1 is refused too, since the
                    ' retirement row needs one warehouse to take the unit from.
                    If PI_Struct.jokyakuSoukoCd = "" Then
                        'NG
                        PO_ErrMsg = "商品コード[" & PI_Struct.HIN_CD & "]、単品管理番号[" & PI_Struct.KANRI_NO & "] は除却日の在庫数＝１の倉庫が無いため、除却日を登録できません"
                        FncZaikoSuCheck = -100
                        Exit Try
                    End If
                ' Read failures give -255 with a message.
                Case Else
                    PO_ErrMsg = "在庫数のチェックに失敗しました(商品コード[" & PI_Struct.HIN_CD & "]、単品管理番号[" & PI_Struct.KANRI_NO & "])"
                    Exit Try
            End Select
            ds.Dispose()
            Return 0
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Looks for a stored unit of the same product whose KANRI_NO equals the given one when both
    ''' are lowercased. Returns 0 when none exists or when the first match equals the given value
    ''' exactly after trimming, -100 when it differs only in letter case, and -255 on read failure.
    ''' E.g. stored abc and given ABC gives -100; given abc or abc with trailing spaces gives 0.
    ''' </summary>
    Public Function CheckCd_Lower(ByVal PI_hinCd As String, ByVal PI_cd As String, ByRef PO_ErrMsg As String) As Integer

        Dim sql As New System.Text.StringBuilder '取得用SQL
        CheckCd_Lower = -255
        Dim rtn As Com01Def.Com01Err
        Dim ds As New DataSet

        Try
            PO_ErrMsg = ""
            sql.Length = 0
            sql.AppendLine("SELECT KANRI_NO FROM M57_TANPIN")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" HIN_CD = '" & FncSqlStr(PI_hinCd) & "' AND ")
            ' The given value is trimmed before lowering, so trailing spaces do not hide a
            ' case-variant match.
            sql.AppendLine(" LOWER(KANRI_NO) = LOWER(N'" & FncSqlStr(PI_cd.Trim) & "') ")
            sql.AppendLine(" AND KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ds = New DataSet
            'SQL実行：単品マスタを読む
            rtn = m_Com01.ExecuteAdapter(sql.ToString, ds)
            ' Codes below Ok are a failed read and leave -255 with a message.
            If rtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "単品マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv means no case-insensitive match, so the value is free to use.
            If rtn = Com01Def.Com01Err.Inv Then
                'データなし
                Return 0
            End If

            ' Only the first returned row is compared, after trimming both sides.
            If CStr(ds.Tables(0).Rows(0).Item("KANRI_NO")).Trim <> PI_cd.Trim Then
                Return -100
            Else
                Return 0
            End If

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' The DataSet is disposed on every path, including the early returns, because
                ' Finally runs after Return too.
                If Not ds Is Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try
    End Function

#Region "単品マスタ操作で扱うデータの構造"
    ''' <summary>
    ''' One unit as read by SetToStruct and written by FncInsert and FncUpdate. The name fields
    ''' HIN_NM, HIN_RM, SOUKO_RM, SYOZOKU_JIGYOU_RM and SOUKO_RM_NOW come from joined tables and are
    ''' never written back, and KIZAI_FL is read from the product master. Dates are kept as text and
    ''' go into the SQL as given. KousinSiji and jokyakuSoukoCd are not table columns: the first
    ''' selects delete handling in the ledger update, the second carries the warehouse found by
    ''' FncZaikoSuCheck.
    ''' </summary>
    Public Structure gtypTanpin
        Public HIN_CD As String                     '商品コード
        Public HIN_NM As String                     '商品名
        Public HIN_RM As String                     '商品略名
        Public KIZAI_FL As FKDef.genmKizaiFl        '機材フラグ    'コンボボックス
        ''' <summary>
        ''' Management number; with HIN_CD it forms the unit's key, and the transaction tables store
        ''' it in their KIKAKU column.
        ''' </summary>
        Public KANRI_NO As String                   '企画
        Public ST_KAZN_YMD As String                '開始在庫日
        Public SOUKO_CD As String                   '倉庫コード
        Public SOUKO_RM As String                   '倉庫略名
        Public ZAIKO_KIN As Decimal                 '在庫金額
        Public SYUTOKU_YMD As String                '取得日
        Public SYUTOKU_KIN As Decimal               '取得金額
        Public TAIYO_NENSU As Integer               '耐用年数
        Public JOKYAKU_YMD As String                '除却日
        Public MAKER_NM As String                   'メーカー名
        Public MODEL_NM As String                   '機種名
        Public SERIAL_NO As String                  'シリアルNo
        Public SHOP_NM As String                    '店名
        Public SYOZOKU_JIGYOU_CD As String          '所属事業所コード    '数字アップダウン
        Public SYOZOKU_JIGYOU_RM As String          '所属事業所略名
        Public CAR_SYU_FL As FKDef.genmCarSyuFl     '自動車種別	          'コンボボックス
        Public CAR_KEI_FL As FKDef.genmCarKeiFl     '自動車契約形態          'コンボボックス
        Public CAR_LISENCE_NO As String             '自動車登録ナンバー
        Public CAR_NAME As String                   '自動車名
        Public CAR_COLOR As String                  '自動車色
        Public COMMENT As String                    'コメント
        Public SOUKO_CD_NOW As String               '倉庫コード(現在)
        Public SOUKO_RM_NOW As String               '倉庫略名(現在)

        ''' <summary>
        ''' Record timestamps, as yyyy/MM/dd HH:mm:ss text when read; when blank, the writers use
        ''' the server time instead.
        ''' </summary>
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Update counter as read from the row; FncUpdate passes it to FncLockMyRec for the version
        ''' check.
        ''' </summary>
        Public CNTER As Integer
        Public KousinSiji As MstDef.defKousin       '更新指示
        Public jokyakuSoukoCd As String             '除却時の倉庫コード

        ''' <summary>
        ''' 初期化
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' Numeric fields become 0 through CDec(Nothing) and CInt(Nothing); CNTER becomes -1,
            ' the value FncLockMyRec treats as no version check; KousinSiji becomes Skip, so only
            ' an explicit Del triggers ledger removal.
            HIN_CD = ""
            HIN_NM = ""
            HIN_RM = ""
            KIZAI_FL = FKDef.genmKizaiFl.Sonota
            KANRI_NO = ""
            ST_KAZN_YMD = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            ZAIKO_KIN = CDec(Nothing)
            SYUTOKU_YMD = ""
            SYUTOKU_KIN = CDec(Nothing)
            TAIYO_NENSU = CInt(Nothing)
            JOKYAKU_YMD = ""
            MAKER_NM = ""
            MODEL_NM = ""
            SERIAL_NO = ""
            SHOP_NM = ""
            SYOZOKU_JIGYOU_CD = ""
            CAR_SYU_FL = FKDef.genmCarSyuFl.None
            CAR_KEI_FL = FKDef.genmCarKeiFl.None
            CAR_LISENCE_NO = ""
            CAR_NAME = ""
            CAR_COLOR = ""
            COMMENT = ""
            SOUKO_CD_NOW = ""
            SOUKO_RM_NOW = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
            jokyakuSoukoCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 削除チェック用の構造体
    ''' </summary>
    ''' <remarks></remarks>

    Private Structure typDelCheck
        ''' <summary>
        ''' Describes one table checked by FncDeleteCheck; its names are joined into the SQL text
        ''' unquoted, so they must be literal table and column names.
        ''' </summary>
        Public tblNm As String '判断対象のテーブル名
        Public tblJpnNm As String '日本語テーブル名
        Public ColNm_Oya As String '親キー
        Public ColNm As String 'キーカラム

        ''' <summary>
        ''' Fills all four fields at once so each list entry in FncDeleteCheck is set up in one
        ''' statement.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, _
                            ByVal PI_JpnNm As String, _
                            ByVal PI_ColNm_Oya As String, _
                            ByVal PI_ColNm As String)

            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
            ColNm_Oya = PI_ColNm_Oya
            ColNm = PI_ColNm
        End Sub
    End Structure


#End Region

End Class
