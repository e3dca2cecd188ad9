' Reads and maintains the customer-side contact master table M81_GOTANTOU through the Com01 object
' handed to the constructor. Reads build one SELECT in FncMakeSqlRead and return the rows either
' as a list of gtypGotantou_Rec filled by SetToStruct or inside a caller-supplied DataSet. Insert,
' update and delete can open and commit their own transaction, and they roll it back in Finally
' when they end with a nonzero code. Update and delete lock the row with FncLockMyRec before
' writing, and update also compares the CNTER counter to detect concurrent changes. Delete first
' asks FncDeleteCheck whether order header data still uses the contact. Every Function catches
' exceptions in its body and reports through an integer code and an error-message out parameter.
Imports System.Text

Public Class CLS_M81_Gotantou

    Private Const C_CLASS_NAME As String = "CLS_M81_Gotantou"

#Region "プロパティ・フィールド"
    ''' <summary>
    ''' Each ExecuteAdapter, RunSql and transaction call in the class goes through this object. When
    ''' FncUpdate or FncDelete begins a transaction here, FncLockMyRec and the write that follows
    ''' run against that same object.
    ''' </summary>
    Public Database As Com01

    ''' <summary>先方担当者マスタの1件</summary>
    Public Structure gtypGotantou_Rec
        Dim TOKSK_CD, TOKSK_NM1, GOTANTOU_CD, GOTANTOU_NM, GOTANTOU_KM, TEL, MAIL, TRK_YMD, MNT_YMD, INPMAN, INPMAN_RM As String
        Dim SIYO_KBN As genmSiyoKbn
        ''' <summary>
        ''' Row version counter. FncInsert writes 0 and each FncUpdate adds 1. FncUpdate passes the
        ''' value read earlier to FncLockMyRec to detect a change made by someone else.
        ''' </summary>
        Dim CNTER As Integer
        Dim KousinSiji As Integer
        ''' <summary>
        ''' CNTER starts at -1, the value FncLockMyRec treats as "skip the counter check", so a
        ''' record never loaded from the table passes that check in FncUpdate. SIYO_KBN starts as
        ''' genmSiyoKbn.SiyoOn.
        ''' </summary>
        Public Sub Initialize()
            TOKSK_CD = "" : TOKSK_NM1 = "" : GOTANTOU_CD = "" : GOTANTOU_NM = "" : GOTANTOU_KM = "" : TEL = "" : MAIL = "" : TRK_YMD = "" : MNT_YMD = "" : INPMAN = "" : INPMAN_RM = ""
            SIYO_KBN = genmSiyoKbn.SiyoOn : CNTER = -1 : KousinSiji = 0
        End Sub
    End Structure

#End Region

    ''' <summary>
    ''' A Nothing Com01 throws here, so Database is set whenever construction succeeds.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M81_Gotantou初期化エラー  PI_Com01がNothingです")
        Else
            Database = PI_Com01
        End If

    End Sub

#Region "Get"
    ''' <summary>
    ''' 先方担当者を取得する(管理対象外も含む)(構造体版)
    ''' </summary>
    ''' <param name="PI_TokskCd">[in]得意先コード</param>
    ''' <param name="PO_DataList">[out]取得した先方担当者マスタデータを返すリスト</param>
    ''' <param name="PO_ErrMsg">[out]取得時にエラーとなった場合はエラーメッセージが返る</param>
    ''' <returns>0:正常
    '''          15:該当データなし  -255:プログラム例外</returns>
    Public Function GetGotantou(ByVal PI_TokskCd As String _
                                , ByRef PO_DataList As List(Of CLS_M81_Gotantou.gtypGotantou_Rec) _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim Sql As String = ""
        Dim cnt As Integer
        Dim Ds As DataSet = Nothing

        ' rtn starts at -255, so any Exit Try taken without setting a code reports a program
        ' error.
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing list cannot be filled, so the function returns -255 with a message.
            ' Otherwise the list is cleared, so a not-found or read-failure result leaves it empty
            ' rather than holding rows from an earlier call.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "先方担当者データを設定するリストがNothingです"
                Exit Try
            Else
                PO_DataList.Clear()
            End If

            'SQL作成
            Sql = ""
            ' The contact code is empty and the use flag is left at its default. Only the customer
            ' code (when not blank) and the company code filter the rows.
            Sql = FncMakeSqlRead(PI_TokskCd, "")

            Ds = New DataSet
            Dim Com01Erc As Com01Def.Com01Err

            ' The ExecuteAdapter code decides the outcome. A negative code is a read failure
            ' (-255). Inv means no row matched and becomes C_NOTFOUND. Any other code is taken as
            ' rows present in table 0.
            Com01Erc = Me.Database.ExecuteAdapter(Sql, Ds, "")
            If Com01Erc < 0 Then
                PO_ErrMsg = "先方担当者マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Com01Erc = Com01Def.Com01Err.Inv Then
                rtn = C_NOTFOUND
                ' Ds is set to Nothing after Dispose so the Finally block does not dispose it a
                ' second time.
                Ds.Dispose() : Ds = Nothing
                Exit Try
            Else
                ' Rows are copied in the ORDER BY order from FncMakeSqlRead, customer code then
                ' contact code. An exception partway through leaves the rows already added in the
                ' list.
                For cnt = 0 To Ds.Tables(0).Rows.Count - 1

                    Dim DataStruct As CLS_M81_Gotantou.gtypGotantou_Rec
                    Me.SetToStruct(Ds.Tables(0).Rows(cnt), DataStruct)
                    PO_DataList.Add(DataStruct)

                Next
                Ds.Dispose() : Ds = Nothing
            End If

            rtn = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class's type name and the method name, not the frame that threw.
            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name

        Finally

            ' Ds is already Nothing on the success and not-found paths. This block covers early
            ' exits and exceptions, and any error from Dispose is swallowed so it cannot replace
            ' rtn.
            Try
                If Ds IsNot Nothing Then Ds.Dispose()
            Catch ex As Exception
            End Try

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Every column is converted with CType, so a DBNull in a string, date or integer column raises
    ''' an exception that reaches the caller's Catch. TOKSK_NM1 and INPMAN_RM are wrapped in ISNULL
    ''' by FncMakeSqlRead, so a customer or staff row missing from the join yields an empty string.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow _
                            , ByRef PO_Struct As CLS_M81_Gotantou.gtypGotantou_Rec)

        ' Initialize runs first, so KousinSiji, which no column sets, starts at 0.
        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.TOKSK_CD = CType(.Item("TOKSK_CD"), String).Trim
            PO_Struct.TOKSK_NM1 = CType(.Item("TOKSK_NM1"), String).Trim
            PO_Struct.GOTANTOU_CD = CType(.Item("GOTANTOU_CD"), String).Trim
            PO_Struct.GOTANTOU_NM = CType(.Item("GOTANTOU_NM"), String).Trim
            PO_Struct.GOTANTOU_KM = CType(.Item("GOTANTOU_KM"), String).Trim
            PO_Struct.TEL = CType(.Item("TEL"), String).Trim
            PO_Struct.MAIL = CType(.Item("MAIL"), String).Trim
            ' The column is read as Integer and then cast to the enum. No check is made that the
            ' number is a defined member.
            PO_Struct.SIYO_KBN = CType(CType(.Item("SIYO_KBN"), Integer), FKDef.genmSiyoKbn)
            ' Dates become fixed-pattern text under the invariant culture, so the "/" and ":"
            ' separators stay literal whatever the regional settings. FncInsert and FncUpdate
            ' write these strings back as quoted literals.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String).Trim()
            PO_Struct.INPMAN_RM = CType(.Item("INPMAN_RM"), String)
            ' Kept so FncUpdate can hand it to FncLockMyRec as the expected counter.
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)
        End With

    End Sub

    ''' <summary>
    ''' 先方担当者を取得する(DataSet版)
    ''' </summary>
    ''' <param name="PI_TokskCd">[in]得意先コード</param>
    ''' <param name="PO_Ds">[out]取得データをセットするデータセット</param>
    ''' <param name="PO_ErrMsg">[out]取得時にエラーとなった場合はエラーメッセージが返る</param>
    ''' <returns>0:正常
    '''          15:該当データなし  -255:プログラム例外</returns>
    Public Function GetGotantou(ByVal PI_TokskCd As String _
                                , ByRef PO_Ds As DataSet _
                                , ByRef PI_TableNm As String _
                                , ByRef PO_ErrMsg As String) As Integer

        ' Runs the same query as the list version, but rows are loaded straight into the caller's
        ' DataSet under PI_TableNm. The caller owns that DataSet, and nothing here disposes it.
        Dim Sql As String = ""

        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing DataSet cannot be filled, so the function returns -255 with this message.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "先方担当者データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL作成
            Sql = ""
            Sql = FncMakeSqlRead(PI_TokskCd, "")

            ' Failure, not-found and success are split the same way as in the list version.
            Dim Com01Erc As Com01Def.Com01Err = Me.Database.ExecuteAdapter(Sql, PO_Ds, PI_TableNm)
            If Com01Erc < 0 Then
                PO_ErrMsg = "先方担当者マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf Com01Erc = Com01Def.Com01Err.Inv Then
                rtn = C_NOTFOUND
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Each optional filter line ends in " AND ", and the company-code condition is always appended
    ''' last, so the WHERE clause is valid for any mix of filters. Example: PI_TokskCd " A01 ",
    ''' PI_GotantouCd "" and the default -1 give WHERE M81.TOKSK_CD = 'A01' AND M81.KAISYA_CD = the
    ''' gstrKaiCd value.
    ''' </summary>
    Private Function FncMakeSqlRead(ByVal PI_TokskCd As String _
                                    , ByVal PI_GotantouCd As String _
                                    , Optional ByVal PI_SiyoKbn As Integer = -1) As String

        Dim strSql As New StringBuilder

        strSql.Length = 0
        strSql.AppendLine("SELECT ")
        strSql.AppendLine(" M81.*  ")
        ' Both lookups are LEFT JOINs limited to the same company, so a contact row is returned
        ' even when its customer or input staff row is absent. ISNULL turns the missing name into
        ' an empty string.
        strSql.AppendLine(" , ISNULL(M32.TOKSK_NM1, '') AS TOKSK_NM1  ")
        strSql.AppendLine(" , ISNULL(M29.TAN_RM, '') AS INPMAN_RM  ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M81_GOTANTOU AS M81 ")
        strSql.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
        strSql.AppendLine("  M32.TOKSK_CD = M81.TOKSK_CD AND ")
        strSql.AppendLine("  M32.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        strSql.AppendLine("  M29.TAN_CD = M81.INPMAN AND ")
        strSql.AppendLine("  M29.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine("WHERE ")
        ' A value of -1 means no filter on the use flag.
        If PI_SiyoKbn <> -1 Then
            strSql.AppendLine(" M81.SIYO_KBN = " & PI_SiyoKbn & " AND ")
        End If
        If PI_TokskCd.Trim() <> "" Then
            strSql.AppendLine(" M81.TOKSK_CD = '" & FncEscSql(PI_TokskCd.Trim()) & "' AND ")
            ' The contact-code filter is nested inside the customer check. A contact code given
            ' with a blank customer code is therefore ignored, and rows for all customers are
            ' returned.
            If PI_GotantouCd.Trim() <> "" Then
                strSql.AppendLine(" M81.GOTANTOU_CD = '" & FncEscSql(PI_GotantouCd.Trim()) & "' AND ")
            End If
        End If
        strSql.AppendLine(" M81.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" ORDER BY M81.TOKSK_CD ASC, M81.GOTANTOU_CD ASC")

        Return strSql.ToString

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">[in]埋め込む値</param>
    ''' <returns>エスケープ後の値</returns>
    Private Shared Function FncEscSql(ByVal PI_Value As String) As String

        ' Doubling each single quote keeps the value inside its quoted literal; for example, ab'c
        ' becomes ab''c. Nothing becomes an empty string, so the callers' concatenation still
        ' produces ''.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")

    End Function


#End Region

#Region "Insert"
    ''' <summary>
    ''' 先方担当者を追加する
    ''' </summary>
    ''' <param name="PI_AddStruct">[in]追加する先方担当者</param>
    ''' <param name="PI_CanCommit">[in]True(トランザクション開始～コミットまでを関数内で行う)
    '''                               False(トランザクション開始～コミットは呼び出し元で行う)</param>
    ''' <param name="PO_ErrMsg">[out]更新失敗の場合、エラーメッセージが返ります</param>
    ''' <returns>0:正常 
    '''         -100:主キー重複
    '''         -115:ロックエラー 
    '''         -255:プログラム例外</returns>
    Public Function FncInsert(ByRef PI_AddStruct As CLS_M81_Gotantou.gtypGotantou_Rec _
                                 , ByRef PI_CanCommit As Boolean _
                                 , ByRef PO_ErrMsg As String) As Integer


        Dim Com01Erc As Com01Def.Com01Err
        ' True only while a transaction begun by this call is open. Finally relies on it so that
        ' it never rolls back a transaction the caller owns or one that failed to start.
        Dim MyTrans As Boolean = False
        Dim Sql As New StringBuilder
        Dim RtnCode As Integer = -255

        Try

            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                ' When PI_CanCommit is False, no transaction is started here. The caller manages
                ' its own transaction, and this method neither commits nor rolls back.
                Com01Erc = Me.Database.BeginTrans
                If Com01Erc <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                MyTrans = True
            End If

            Sql.Length = 0
            Sql.AppendLine("INSERT INTO M81_GOTANTOU (")
            Sql.AppendLine(" KAISYA_CD, ")
            Sql.AppendLine(" TOKSK_CD, ")
            Sql.AppendLine(" GOTANTOU_CD, ")
            Sql.AppendLine(" GOTANTOU_NM, ")
            Sql.AppendLine(" GOTANTOU_KM, ")
            Sql.AppendLine(" TEL, ")
            Sql.AppendLine(" MAIL, ")
            Sql.AppendLine(" SIYO_KBN, ")
            Sql.AppendLine(" TRK_YMD, ")
            Sql.AppendLine(" MNT_YMD, ")
            Sql.AppendLine(" INPMAN, ")
            Sql.AppendLine(" CNTER ")

            Sql.AppendLine(") VALUES (")

            ' The company code comes from gstrKaiCd, not from the structure, so the row is always
            ' stored under the current company.
            Sql.AppendLine("'" & gstrKaiCd & "', ")
            Sql.AppendLine("'" & FncEscSql(PI_AddStruct.TOKSK_CD) & "', ")
            Sql.AppendLine("'" & FncEscSql(PI_AddStruct.GOTANTOU_CD) & "', ")
            ' The N prefix makes the name, kana, phone and mail literals Unicode. The code columns
            ' use plain literals.
            Sql.AppendLine("N'" & FncEscSql(PI_AddStruct.GOTANTOU_NM) & "', ")
            Sql.AppendLine("N'" & FncEscSql(PI_AddStruct.GOTANTOU_KM) & "', ")
            Sql.AppendLine("N'" & FncEscSql(PI_AddStruct.TEL) & "', ")
            Sql.AppendLine("N'" & FncEscSql(PI_AddStruct.MAIL) & "', ")
            ' Concatenating the enum writes its numeric value into the statement.
            Sql.AppendLine(PI_AddStruct.SIYO_KBN & ", ")


            ' An empty date string means "now", and gcnnMain.GetSvrTime(False) supplies the server
            ' time for TRK_YMD here and for MNT_YMD below. An empty INPMAN falls back to
            ' gstrInpMan.
            If PI_AddStruct.TRK_YMD <> "" Then
                Sql.AppendLine("'" & FncEscSql(PI_AddStruct.TRK_YMD) & "', ")
            Else
                Sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If

            If PI_AddStruct.MNT_YMD <> "" Then
                Sql.AppendLine("'" & FncEscSql(PI_AddStruct.MNT_YMD) & "', ")
            Else
                Sql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If

            If PI_AddStruct.INPMAN <> "" Then
                Sql.AppendLine("'" & FncEscSql(PI_AddStruct.INPMAN) & "', ")
            Else
                Sql.AppendLine(" '" & gstrInpMan & "',")
            End If

            ' A new row always gets CNTER 0, and FncUpdate raises it by one on each update.
            Sql.AppendLine("0 ")
            Sql.AppendLine(") ")

            'レコードの追加
            Com01Erc = Me.Database.RunSql(Sql.ToString, 0)
            ' A duplicate key gives -100 and a lock conflict gives -115. Any other non-Ok code
            ' leaves RtnCode at -255. Each of these paths exits with a nonzero code, so Finally
            ' rolls back a transaction opened here.
            Select Case Com01Erc
                Case Com01Def.Com01Err.PrKeyErr

                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、先方担当者コード[" & PI_AddStruct.GOTANTOU_CD & "])"
                    RtnCode = -100
                    Exit Try

                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、先方担当者コード[" & PI_AddStruct.GOTANTOU_CD & "])"
                    RtnCode = -115
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Else
                    PO_ErrMsg = "先方担当者マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_AddStruct.TOKSK_CD & "]、先方担当者コード[" & PI_AddStruct.GOTANTOU_CD & "])"
                    Exit Try
            End Select

            'トランザクションコミット
            If PI_CanCommit = True Then
                ' MyTrans is cleared right after Commit so Finally cannot roll back a transaction
                ' that has already been committed.
                Me.Database.Commit()
                MyTrans = False
            End If

            RtnCode = 0
        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name
        Finally

            ' A rollback needs a failure code, the self-managed transaction mode, and a
            ' transaction this call actually opened.
            If RtnCode <> 0 And PI_CanCommit = True And MyTrans = True Then
                Me.Database.RollBack()
                MyTrans = False
            End If

        End Try

        Return RtnCode

    End Function

#End Region

#Region "Update"
    ''' <summary>
    ''' 先方担当者を更新する
    ''' </summary>
    ''' <param name="PI_UpdStruct">[in]更新する先方担当者</param>
    ''' <param name="PI_CanCommit">[in]True(トランザクション開始～コミットまでを関数内で行う)
    '''                               False(トランザクション開始～コミットは呼び出し元で行う)</param>
    ''' <param name="PO_ErrMsg">[out]更新失敗の場合、エラーメッセージが返ります</param>
    ''' <returns> 0:正常
    '''         -115:ロックエラー
    '''         -255:プログラム例外</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As CLS_M81_Gotantou.gtypGotantou_Rec _
                                , ByRef PI_CanCommit As Boolean _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim Com01Erc As Com01Def.Com01Err
        Dim MyTrans As Boolean = False
        Dim Sql As New StringBuilder
        Dim RowCount As Integer
        Dim LockCode As Integer
        Dim RtnCode As Integer = -255

        Try

            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit = True Then
                Com01Erc = Me.Database.BeginTrans
                If Com01Erc <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                MyTrans = True
            End If

            ' Locks the row and compares its CNTER with the value the record was read with. Any
            ' nonzero code is returned unchanged with its message: -100 changed, -115 locked, -150
            ' deleted, -255 error. Example: a record read with CNTER 3 whose row now holds 4
            ' returns -100, and no UPDATE runs.
            LockCode = FncLockMyRec(PI_UpdStruct.TOKSK_CD _
                                   , PI_UpdStruct.GOTANTOU_CD _
                                   , PO_ErrMsg _
                                   , PI_UpdStruct.CNTER)
            If LockCode <> 0 Then
                RtnCode = LockCode
                Exit Try
            End If

            Sql.Length = 0
            ' TOKSK_CD, GOTANTOU_CD and TRK_YMD are not in the SET list. The keys only select the
            ' row, and the registration date stays as it was inserted.
            Sql.AppendLine("UPDATE M81_GOTANTOU SET ")

            Sql.AppendLine(" GOTANTOU_NM = N'" & FncEscSql(PI_UpdStruct.GOTANTOU_NM) & "', ")
            Sql.AppendLine(" GOTANTOU_KM = N'" & FncEscSql(PI_UpdStruct.GOTANTOU_KM) & "', ")
            Sql.AppendLine(" TEL = N'" & FncEscSql(PI_UpdStruct.TEL) & "', ")
            Sql.AppendLine(" MAIL = N'" & FncEscSql(PI_UpdStruct.MAIL) & "', ")
            Sql.AppendLine(" SIYO_KBN = " & PI_UpdStruct.SIYO_KBN & ", ")

            ' An empty MNT_YMD or INPMAN falls back to server time or gstrInpMan, as in FncInsert.
            If PI_UpdStruct.MNT_YMD <> "" Then
                Sql.AppendLine(" MNT_YMD = '" & FncEscSql(PI_UpdStruct.MNT_YMD) & "', ")
            Else
                Sql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If

            If PI_UpdStruct.INPMAN <> "" Then
                Sql.AppendLine(" INPMAN = '" & FncEscSql(PI_UpdStruct.INPMAN) & "', ")
            Else
                Sql.AppendLine(" INPMAN = '" & gstrInpMan & "', ")
            End If

            ' Incrementing in SQL moves the row past the counter any other holder read. Their
            ' later FncUpdate then fails the FncLockMyRec comparison with -100.
            Sql.AppendLine(" CNTER = (CNTER + 1) ")

            Sql.AppendLine("WHERE ")
            Sql.AppendLine(" TOKSK_CD = '" & FncEscSql(PI_UpdStruct.TOKSK_CD) & "' AND ")
            Sql.AppendLine(" GOTANTOU_CD = '" & FncEscSql(PI_UpdStruct.GOTANTOU_CD) & "' AND  ")
            Sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")


            'レコードの更新
            Com01Erc = Me.Database.RunSql(Sql.ToString, RowCount)

            If Com01Erc = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、先方担当者コード[" & PI_UpdStruct.GOTANTOU_CD & "])"
                RtnCode = -115
                Exit Try
            ElseIf Com01Erc <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "先方担当者マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、先方担当者コード[" & PI_UpdStruct.GOTANTOU_CD & "])"
                Exit Try
            ElseIf RowCount <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_UpdStruct.TOKSK_CD & "]、先方担当者コード[" & PI_UpdStruct.GOTANTOU_CD & "])"
                Exit Try
            End If

            'トランザクションコミット
            If PI_CanCommit = True Then
                Me.Database.Commit()
                MyTrans = False
            End If

            RtnCode = 0
        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name
        Finally

            If RtnCode <> 0 And PI_CanCommit = True And MyTrans = True Then
                Me.Database.RollBack()
                MyTrans = False
            End If

        End Try

        Return RtnCode


    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' 先方担当者を削除する
    ''' </summary>
    ''' <param name="PI_TokskCd">[in]得意先コード</param>
    ''' <param name="PI_GotantouCd">[in]先方担当者コード</param>
    ''' <param name="PI_CanCommit">[in]True(トランザクション開始～コミットまでを関数内で行う)
    '''                               False(トランザクション開始～コミットは呼び出し元で行う)</param>
    ''' <param name="PO_ErrMsg">[out]更新失敗の場合、エラーメッセージが返ります</param>
    ''' <returns >0:正常
    '''           -105:他データに使われているため削除できない
    '''           -115:ロックエラー
    '''           -255:プログラム例外</returns>
    Public Function FncDelete(ByVal PI_TokskCd As String _
                                 , ByVal PI_GotantouCd As String _
                                 , ByRef PI_CanCommit As Boolean _
                                 , ByRef PO_ErrMsg As String) As Integer

        Dim Com01Erc As Com01Def.Com01Err
        Dim MyTrans As Boolean = False
        Dim Sql As New StringBuilder
        Dim RowCount As Integer
        Dim RtnCode As Integer = -255

        Try

            PO_ErrMsg = ""

            '削除チェック
            RowCount = FncDeleteCheck(PI_TokskCd _
                                      , PI_GotantouCd _
                                      , PO_ErrMsg)
            If RowCount < 0 Then
                Exit Try
            ElseIf RowCount = 15 Then
                RtnCode = -105
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit = True Then
                Com01Erc = Me.Database.BeginTrans
                If Com01Erc <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                MyTrans = True
            End If

            ' No old counter is passed, so the lock only confirms that the row still exists and is
            ' not locked. Its nonzero code (-115, -150 or -255) is returned unchanged.
            RowCount = FncLockMyRec(PI_TokskCd _
                                    , PI_GotantouCd _
                                    , PO_ErrMsg)
            If RowCount <> 0 Then
                RtnCode = RowCount
                Exit Try
            End If

            Sql.Length = 0
            Sql.AppendLine("DELETE FROM M81_GOTANTOU  ")
            Sql.AppendLine("WHERE ")
            Sql.AppendLine(" TOKSK_CD = '" & FncEscSql(PI_TokskCd) & "' AND ")
            Sql.AppendLine(" GOTANTOU_CD = '" & FncEscSql(PI_GotantouCd) & "' AND  ")
            Sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            'レコードの更新
            Com01Erc = Me.Database.RunSql(Sql.ToString, 0)

            If Com01Erc = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                RtnCode = -115
                Exit Try
            ElseIf Com01Erc <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "先方担当者マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                Exit Try
            End If

            'トランザクションコミット
            If PI_CanCommit = True Then
                Me.Database.Commit()
                MyTrans = False
            End If

            RtnCode = 0
        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name
        Finally

            If RtnCode <> 0 And PI_CanCommit = True And MyTrans = True Then
                Me.Database.RollBack()
                MyTrans = False
            End If

        End Try

        Return RtnCode

    End Function

    ''' <summary>
    '''     自レコードをロックする関数
    ''' </summary>
    ''' <param name="PI_TokskCd">[in]得意先コード</param>
    ''' <param name="PI_GotantouCd">[in]先方担当者コード</param>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[in]更新済みチェック対象カウンタ(省略された場合更新済みチェックは行わない)</param>
    ''' <returns>0:正常
    '''         -100:他データに更新されている
    '''         -115:ロックエラー
    '''         -150:無効データ(削除)
    '''         -255:プログラム例外 </returns>
    ''' <remarks>自レコードをロックすると共に更新チェックも行う</remarks>
    Public Function FncLockMyRec(ByVal PI_TokskCd As String _
                                 , ByVal PI_GotantouCd As String _
                                 , ByRef PO_ErrMsg As String _
                                 , Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim Sql As New System.Text.StringBuilder
        Dim Com01Erc As Com01Def.Com01Err '//Com01関数戻り値
        Dim RtnCode As Integer = -255 '//当関数戻り値
        Dim Ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            Sql.Length = 0
            ' UPDLOCK holds the row's update lock until the surrounding transaction ends, which is
            ' why FncUpdate and FncDelete call this after opening theirs. With PI_CanCommit False,
            ' the caller's transaction serves instead.
            Sql.AppendLine("SELECT CNTER FROM M81_GOTANTOU WITH (UPDLOCK) ")
            Sql.AppendLine("WHERE ")
            Sql.AppendLine(" TOKSK_CD = '" & FncEscSql(PI_TokskCd) & "' AND ")
            Sql.AppendLine(" GOTANTOU_CD = '" & FncEscSql(PI_GotantouCd) & "' AND  ")
            Sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            Ds = New DataSet()
            Com01Erc = Me.Database.ExecuteAdapter(Sql.ToString, Ds, "")

            ' Inv is read as "no row", meaning the record was deleted after it was read (-150). Ok
            ' means a row exists at Rows(0).
            Select Case Com01Erc

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                    RtnCode = -115
                    Exit Try

                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                    RtnCode = -150
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' A PI_OldCnter of -1 skips the comparison, as happens for FncDelete and for a
                    ' freshly initialized record. Otherwise the row's CNTER must equal it exactly.
                    If PI_OldCnter <> -1 Then

                        If CType(Ds.Tables(0).Rows(0)("CNTER"), Integer) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                            RtnCode = -100
                            Exit Try
                        End If

                    End If

                ' Any other code leaves RtnCode at -255.
                Case Else
                    '上記にない場合
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(先方担当者マスタ　得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                    Exit Try
            End Select

            ' Reached only on Ok, with the counter either matching or not checked.
            Ds.Dispose() : Ds = Nothing
            RtnCode = 0

        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name

        Finally
            Try
                If Ds IsNot Nothing Then Ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' 先方担当者の削除許可チェックをする
    ''' </summary>
    ''' <param name="PI_TokskCd">[in]得意先コード</param>
    ''' <param name="PI_GotantouCd">[in]先方担当者コード</param>
    ''' <param name="PO_ErrMsg">[out]更新失敗の場合、エラーメッセージが返ります</param>
    ''' <returns>0:正常
    '''         15:他データに使われているため削除できない  
    '''         -255:プログラム例外</returns>
    Public Function FncDeleteCheck(ByVal PI_TokskCd As String _
                                 , ByVal PI_GotantouCd As String _
                                 , ByRef PO_ErrMsg As String) As Integer

        Dim StrSql As New StringBuilder
        Dim strTable As String
        Dim strTableNm As String
        Dim Ds As DataSet = Nothing
        Dim Com01Erc As Com01Def.Com01Err
        Dim RtnCode As Integer = -255

        Try

            PO_ErrMsg = ""

            '先方担当者を使うテーブル
            strTable = "D06_JYU_HD"
            strTableNm = "受注データ"

            StrSql.Length = 0
            ' The selected column is used only as a presence test, and no row values are read.
            StrSql.AppendLine("SELECT GOTANTOU_CD FROM " & strTable)
            StrSql.AppendLine("WHERE ")
            StrSql.AppendLine(" TOKSK_CD = '" & FncEscSql(PI_TokskCd) & "' AND ")
            StrSql.AppendLine(" GOTANTOU_CD = '" & FncEscSql(PI_GotantouCd) & "' AND  ")
            StrSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            Ds = New DataSet
            Com01Erc = Me.Database.ExecuteAdapter(StrSql.ToString, Ds, "")

            ' Ok is taken as at least one order row using this contact and returns 15, which
            ' FncDelete turns into -105. Only Inv (no rows) allows deletion with 0. Any other code
            ' returns -255.
            If Com01Erc = Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "この先方担当者は" & strTableNm & "で使用されているため削除できません"
                PO_ErrMsg = PO_ErrMsg & "(得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                RtnCode = 15
                Exit Try
            ElseIf Com01Erc <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = strTableNm & "での使用チェックに失敗しました"
                PO_ErrMsg = PO_ErrMsg & "(得意先コード[" & PI_TokskCd & "]、先方担当者コード[" & PI_GotantouCd & "])"
                Exit Try
            End If

            Ds.Dispose() : Ds = Nothing
            RtnCode = 0
        Catch ex As Exception

            Dim stTrace As New StackTrace()
            Dim stFrm As StackFrame = stTrace.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + _
                        vbCrLf + _
                        stFrm.GetMethod().ReflectedType.ToString + vbCrLf + _
                        stFrm.GetMethod.Name
        Finally
            Try
                If Ds IsNot Nothing Then Ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

        Return RtnCode

    End Function

#End Region

End Class
