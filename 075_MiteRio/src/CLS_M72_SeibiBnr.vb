''' <summary>
''' Reads, inserts, updates and deletes rows of the M72_SEIBI_BNR table for the company code in
''' gstrKaiCd, and sends every statement through the Com01 instance given to the constructor. Reads
''' use FncMakeSqlRead, which joins M29_TANTO for the input person's short name, and SetToStruct,
''' which turns each DataRow into a MstDef.gtypBnr. Update and delete first call FncLockMyRec to
''' take an UPDLOCK on the row; for an update it also compares CNTER, so a row changed elsewhere is
''' refused. Before deleting, FncDelete checks M52_HIN usage with FncDeleteCheck, then removes
''' matching M71_SEIBI_TANKA rows with FncDeleteOtherMst in the same transaction. Each public
''' function returns 0 on success, a nonzero code otherwise, and fills PO_ErrMsg instead of letting
''' exceptions escape.
''' </summary>
Public Class CLS_M72_SeibiBnr

    Const C_CLASS_NAME As String = "CLS_M72_SeibiBnr"
    '
    'Com01クラス変数
    '
    Public m_Com01 As Com01

    'コンストラクタ
    Public Sub New(ByRef PI_Com01 As Com01)
        ' A Nothing argument is rejected here, so later methods call m_Com01 without checking it;
        ' this exception goes to the caller, not into a PO_ErrMsg.
        If PI_Com01 Is Nothing Then
            Throw (New Exception("CLS_M72_SeibiBnr初期化エラー  PI_Com01がNothingです")) 'コンストラクタでExceptionを上げる場合は、Newの前にTryを書かなくてはならない
        End If

        'コンストラクタの内部は基本的にTry~Catchの必要なし。上位での捕捉を行うこと
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' 整備分類マスタの全データをストラクチャのリストへ設定する
    ''' </summary>
    ''' <param name="PO_DataList">整備分類マスタデータの設定先リスト</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    Public Function GetSeibiBnr(ByRef PO_DataList As List(Of MstDef.gtypBnr), _
                                ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim SQLSt As String = ""
        Dim Ds As DataSet = Nothing
        Dim Dr As DataRow
        Dim Dat As MstDef.gtypBnr = Nothing
        ' The function starts at -255, so every Exit Function before the final assignment, and
        ' every caught exception, reports failure.
        GetSeibiBnr = -255

        Try
            PO_ErrMsg = ""

            '取得DBデータのストラクチャ変換先が設定されていない場合はエラー
            If PO_DataList Is Nothing = True Then
                PO_ErrMsg = "整備分類データを設定するリストがNothingです"
                Exit Function
            End If

            ' The list is emptied before the query, so results replace earlier contents; on any
            ' later failure the caller gets an empty or partly filled list.
            Call PO_DataList.Clear()

            SQLSt = ""
            ' An empty code makes FncMakeSqlRead leave out the SEIBI_BNR_CD condition, so all rows
            ' for the current company come back, ordered by code.
            SQLSt = FncMakeSqlRead("")

            '取得したデータをDataTableにセット
            Ds = New DataSet
            ' ExecuteAdapter's result is checked before the rows are read. Codes below Ok keep
            ' -255. Inv, which this class elsewhere treats as no matching row, gives 15, and the
            ' cleared list stays empty.
            Select Case m_Com01.ExecuteAdapter(SQLSt, _
                                               Ds, _
                                               "")
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "整備分類マスタの読み込みに失敗しました。"
                    Exit Function

                Case Com01Def.Com01Err.Inv
                    GetSeibiBnr = 15
                    Call Ds.Dispose()
                    Ds = Nothing
                    Exit Function

            End Select

            '取得したデータをストラクチャリストにセットする
            For Each Dr In Ds.Tables(0).Rows
                '読んだデータをストラクチャに変換
                Call SetToStruct(Dr, Dat)

                '戻り用のリストへデータを追加
                Call PO_DataList.Add(Dat)
            Next

            ' Ds is disposed and set to Nothing on the success path, so the Finally block does not
            ' dispose it a second time.
            Call Ds.Dispose()
            Ds = Nothing

            GetSeibiBnr = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class name and method name after the exception text.
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name

        Finally
            ' Errors from Dispose are swallowed so they cannot replace the return value or the
            ' message already set.
            Try
                If Ds Is Nothing = False Then Call Ds.Dispose()
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' 整備分類マスタの1行のデータをストラクチャへ設定する
    ''' </summary>
    ''' <param name="PI_DataRow">整備分類マスタデータが格納されているDataRow</param>
    ''' <param name="PO_Struct">整備分類マスタデータの設定先変数</param>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, _
                            ByRef PO_Struct As MstDef.gtypBnr)
        ' Initialize runs first so fields the query does not return (KBN, TAN_CD, TAN_NM, TAN_RM)
        ' are reset to "" and not carried over from the previous row. Because gtypBnr is a
        ' Structure, the Add in the caller's loop stores a copy, so reusing one Dat variable is
        ' fine.
        PO_Struct.Initialize()

        With PI_DataRow
            ' Every column except INPMAN_RM must be non-null, because CType cannot convert DBNull;
            ' INPMAN_RM is made "" by IsNull in FncMakeSqlRead.
            PO_Struct.CD = CType(.Item("SEIBI_BNR_CD"), String)
            PO_Struct.NM = CType(.Item("SEIBI_BNR_NM"), String)
            ' Dates become strings like "yyyy/MM/dd HH:mm:ss" with the invariant culture, so the
            ' separators stay "/" and ":" on any machine and the hour is 24-hour (2:05:09 PM gives
            ' 14:05:09). FncInsert and FncUpdate write these strings back unchanged.
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), Date).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String)
            PO_Struct.INPMAN_RM = CType(.Item("INPMAN_RM"), String)
            ' CNTER is the update counter that a later FncUpdate passes to FncLockMyRec to detect
            ' changes made elsewhere.
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)
        End With
    End Sub


    ''' <summary>
    ''' 整備分類マスタの全データをデータセットへ設定する
    ''' </summary>
    ''' <param name="PO_Ds">整備分類マスタデータの設定先DataSet</param>
    ''' <param name="PI_TableNm">(INーOUT)取得したデータを設定するテーブル名</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    Public Function GetSeibiBnr(ByRef PO_Ds As DataSet, _
                                ByRef PI_TableNm As String, _
                                ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim SQLSt As String = ""
        ' This overload fills the caller's DataSet under PI_TableNm and does not dispose it,
        ' because the caller owns it. The result codes match the list overload: below Ok gives
        ' -255 and Inv gives 15.
        GetSeibiBnr = -255

        Try
            PO_ErrMsg = ""

            '取得DBデータの設定先が設定されていない場合はエラー
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "整備分類データを設定するDataSetがNothingです"
                Exit Function
            End If

            SQLSt = ""
            ' The same all-rows query as the list overload, so both overloads return the same
            ' columns and order.
            SQLSt = FncMakeSqlRead("")

            '取得したデータをDataTableにセット
            Select Case m_Com01.ExecuteAdapter(SQLSt, _
                                               PO_Ds, _
                                               PI_TableNm)
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "整備分類マスタの読み込みに失敗しました。"
                    Exit Function
                Case Com01Def.Com01Err.Inv
                    GetSeibiBnr = 15
                    Exit Function
            End Select

            GetSeibiBnr = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name
        End Try

    End Function



    ''' <summary>
    ''' 検索用SQL文を作成する
    ''' </summary>
    ''' <param name="PI_Cd">整備分類コード(""指定で全件取得)</param>
    ''' <returns>作成したSQL文</returns>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String
        Dim stSql As String = ""

        stSql = ""
        stSql &= "SELECT "
        stSql &= " SBR.SEIBI_BNR_CD, "
        stSql &= " SBR.SEIBI_BNR_NM, "
        stSql &= " SBR.TRK_YMD, "
        stSql &= " SBR.MNT_YMD, "
        stSql &= " SBR.INPMAN, "
        stSql &= " SBR.CNTER, "
        ' With the LEFT JOIN, rows whose INPMAN has no M29_TANTO match are still returned, and
        ' IsNull turns the missing name into "".
        stSql &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        stSql &= "FROM "
        stSql &= " M72_SEIBI_BNR AS SBR "
        stSql &= "LEFT JOIN M29_TANTO AS TNT ON "
        ' The join also matches KAISYA_CD, so a staff code is looked up only among that company's
        ' staff.
        stSql &= " TNT.TAN_CD = SBR.INPMAN AND "
        stSql &= " TNT.KAISYA_CD = SBR.KAISYA_CD "
        ' The WHERE clause always ends with the company condition, so the optional code condition
        ' ends in AND. For example, PI_Cd "A1" gives SEIBI_BNR_CD = 'A1' AND KAISYA_CD = '…',
        ' while "" gives only the company condition.
        stSql &= "WHERE "

        If PI_Cd <> "" Then
            stSql &= " SBR.SEIBI_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
        End If

        stSql &= " SBR.KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
        stSql &= "ORDER BY SBR.SEIBI_BNR_CD ASC "

        FncMakeSqlRead = stSql
    End Function

    ''' <summary>
    ''' 指定した整備分類コードをもつ1件のマスタデータをストラクチャへ設定する
    ''' </summary>
    ''' <param name="PI_Cd">検索する整備分類マスタのコード</param>
    ''' <param name="PO_Data">データの設定先ストラクチャ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    Public Function GetOneSeibiBnr(ByVal PI_Cd As String, _
                                  ByRef PO_Data As MstDef.gtypBnr, _
                                  ByRef PO_ErrMsg As String _
                                 ) As Integer

        Dim SQLSt As String = ""
        Dim Ds As DataSet = Nothing

        GetOneSeibiBnr = -255

        Try
            PO_ErrMsg = ""
            ' PO_Data is reset before the query, so on any failure the caller gets an initialized
            ' structure with CNTER -1 and not stale values.
            PO_Data.Initialize()

            SQLSt = ""
            SQLSt = FncMakeSqlRead(PI_Cd)

            '取得したデータをDataTableにセット
            Ds = New DataSet
            Select Case m_Com01.ExecuteAdapter(SQLSt, _
                                               Ds, _
                                               "")
                Case Is < Com01Def.Com01Err.Ok
                    PO_ErrMsg = "整備分類マスタの読み込みに失敗しました。"
                    Exit Function
                ' Inv, meaning no row has this code, returns 15 and leaves PO_Data in its
                ' initialized state.
                Case Com01Def.Com01Err.Inv
                    GetOneSeibiBnr = 15
                    Call Ds.Dispose()
                    Ds = Nothing
                    Exit Function
            End Select

            ' Only the first row is read; with the ORDER BY it is the one with the lowest code if
            ' more than one came back.
            Call SetToStruct(Ds.Tables(0).Rows(0), PO_Data)

            Call Ds.Dispose()
            Ds = Nothing

            GetOneSeibiBnr = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name

        Finally
            Try
                If Ds Is Nothing = False Then Call Ds.Dispose()
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' 整備分類マスタの1行分を追加する
    ''' </summary>
    ''' <param name="PI_AddStruct">追加するデータをセットしたストラクチャ</param>
    ''' <param name="PI_CanCommit">(IN)ローカルでコミットが可能:true 呼び出し側でコミット:false</param>
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String _
                             ) As Integer
        Dim CoRet As Com01Def.Com01Err
        ' NowTran records whether this call opened a transaction, so the Finally block rolls back
        ' only a transaction this call owns.
        Dim NowTran As Boolean = False
        Dim SQLSt As String

        FncInsert = -255

        Try
            PO_ErrMsg = ""

            ' With PI_CanCommit False the caller owns the transaction, and this method never
            ' begins, commits or rolls back.
            If PI_CanCommit = True Then
                CoRet = m_Com01.BeginTrans
                If CoRet <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    NowTran = True
                End If
            End If

            '追加SQLの作成
            SQLSt = ""
            SQLSt = "INSERT INTO M72_SEIBI_BNR ("
            SQLSt &= " KAISYA_CD, "
            SQLSt &= " SEIBI_BNR_CD, "
            SQLSt &= " SEIBI_BNR_NM, "
            SQLSt &= " TRK_YMD, "
            SQLSt &= " MNT_YMD, "
            SQLSt &= " INPMAN, "
            SQLSt &= " CNTER "
            SQLSt &= ") VALUES ("
            SQLSt &= "'" & FncSqlStr(gstrKaiCd) & "', "
            SQLSt &= "'" & FncSqlStr(PI_AddStruct.CD) & "', "
            ' The N prefix sends the name as a Unicode literal, so non-ASCII names are stored
            ' intact.
            SQLSt &= "N'" & FncSqlStr(PI_AddStruct.NM) & "', "

            ' An empty date string is replaced by the server time from gcnnMain.GetSvrTime(False);
            ' otherwise the caller's string, usually the format SetToStruct produces, is inserted
            ' as given.
            If PI_AddStruct.TRK_YMD <> "" Then
                SQLSt &= "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
            Else
                SQLSt &= " '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            If PI_AddStruct.MNT_YMD <> "" Then
                SQLSt &= "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
            Else
                SQLSt &= " '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            SQLSt &= "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
            ' New rows start with CNTER 0; each FncUpdate adds one.
            SQLSt &= "0 "
            SQLSt &= ") "

            '追加SQL実行
            Select Case m_Com01.RunSql(SQLSt, 0)
                ' Duplicate key gives -100, lock conflict gives -115, and any other non-Ok result
                ' keeps -255. Each message includes the code.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_AddStruct.CD & "])"
                    FncInsert = -100
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_AddStruct.CD & "])"

                    FncInsert = -115
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '何もしない

                Case Else
                    PO_ErrMsg = "整備分類マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_AddStruct.CD & "])"
                    Exit Function
            End Select

            If PI_CanCommit = True Then
                ' NowTran is cleared after the commit so the Finally block does not roll back work
                ' that is already committed.
                m_Com01.Commit()
                NowTran = False
            End If


            FncInsert = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name

        Finally
            '終了定型処理
            If (FncInsert <> 0 And PI_CanCommit = True) And (NowTran = True) Then
                ' A rollback happens only when the result is nonzero, this call owns the
                ' transaction, and it is still open. For example, a PrKeyErr leaves -100 with
                ' NowTran True, so RollBack runs; with PI_CanCommit False the caller must roll
                ' back.
                m_Com01.RollBack()
                NowTran = False
            End If

        End Try
    End Function


    ''' <summary>
    ''' 整備分類マスタの1行分を更新する
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新するデータをセットしたストラクチャ</param>
    ''' <param name="PI_CanCommit">(IN)ローカルでコミットが可能:true 呼び出し側でコミット:false</param>
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String _
                             ) As Integer
        Dim CoRet As Com01Def.Com01Err
        Dim NowTran As Boolean = False
        Dim SQLSt As String

        '----- ### 043(B) -----
        Dim lngKaku As Integer
        '----- ### 043(B) -----

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                CoRet = m_Com01.BeginTrans
                If CoRet <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    NowTran = True
                End If
            End If

            '### 041  upd start
            '更新レコードのロック確認
            '----- ### 043(M) 02/11/09 -----
            lngKaku = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If lngKaku <> 0 Then
                FncUpdate = lngKaku
                Exit Function
            End If
            '----- ### 043(E) -----
            '### 041  upd end

            '更新用SQLの作成
            SQLSt = ""
            ' KAISYA_CD, SEIBI_BNR_CD and TRK_YMD are not in the SET list, so the key and the
            ' registration date never change on update.
            SQLSt = "UPDATE M72_SEIBI_BNR SET "
            SQLSt &= " SEIBI_BNR_NM = N'" & FncSqlStr(PI_UpdStruct.NM) & "', "

            If PI_UpdStruct.MNT_YMD <> "" Then
                SQLSt &= " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
            Else
                SQLSt &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If

            SQLSt &= " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' The counter is incremented in SQL, not from the struct. If two screens both read
            ' CNTER 3 and the first saves (CNTER becomes 4), the second still passes 3,
            ' FncLockMyRec sees 4, and the second save fails with -100.
            SQLSt &= " CNTER = (CNTER + 1) "
            SQLSt &= "WHERE "
            SQLSt &= " SEIBI_BNR_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
            SQLSt &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            '更新SQL実行
            Dim RecCnt As Integer
            Select Case m_Com01.RunSql(SQLSt, _
                                       RecCnt)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_UpdStruct.CD & "])"
                    FncUpdate = -115
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ' Even when the statement succeeds, any affected count other than exactly one
                    ' is treated as failure and keeps -255.
                    If RecCnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_UpdStruct.CD & "])"
                        Exit Function
                    End If

                Case Else
                    PO_ErrMsg = "整備分類マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_UpdStruct.CD & "])"
                    Exit Function
            End Select

            If PI_CanCommit = True Then
                m_Com01.Commit()
                NowTran = False
            End If


            FncUpdate = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name

        Finally
            '終了定型処理
            If (FncUpdate <> 0 And PI_CanCommit = True) And (NowTran = True) Then
                m_Com01.RollBack()
                NowTran = False
            End If

        End Try
    End Function

    ''' <summary>
    ''' 整備分類マスタの1行分を削除する
    ''' </summary>
    ''' <param name="PI_Cd">削除する整備分類コード</param>
    ''' <param name="PI_CanCommit">(IN)ローカルでコミットが可能:true 呼び出し側でコミット:false</param>
    Public Function FncDelete(ByVal PI_Cd As String, _
                              ByRef PI_CanCommit As Boolean, _
                              ByRef PO_ErrMsg As String _
                             ) As Integer
        Dim CoRet As Com01Def.Com01Err
        Dim NowTran As Boolean = False
        Dim SQLSt As String
        Dim RecCnt As Integer

        FncDelete = -255

        Try
            PO_ErrMsg = ""

            '### 041  add start
            RecCnt = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If RecCnt < 0 Then
                Exit Function
            ElseIf RecCnt = 15 Then
                FncDelete = -105
                Exit Function
            End If
            '### 041  add end

            If PI_CanCommit = True Then
                CoRet = m_Com01.BeginTrans
                If CoRet <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                Else
                    NowTran = True
                End If
            End If

            '### 041  add start
            '更新レコードのロック確認
            RecCnt = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If RecCnt <> 0 Then
                FncDelete = RecCnt
                Exit Function
            End If
            '### 041  add end

            '削除用SQLの作成
            SQLSt = ""
            SQLSt = "DELETE FROM M72_SEIBI_BNR "
            SQLSt &= "WHERE "
            SQLSt &= " SEIBI_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            SQLSt &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            '削除SQL実行
            Select Case m_Com01.RunSql(SQLSt, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    '何もしない

                Case Else
                    PO_ErrMsg = "整備分類マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_Cd & "])"
                    Exit Function
            End Select

            '### 041  add start
            RecCnt = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If RecCnt < 0 Then
                Exit Function
            End If
            '### 041  add end

            If PI_CanCommit = True Then
                m_Com01.Commit()
                NowTran = False
            End If


            FncDelete = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name

        Finally
            '終了定型処理
            If (FncDelete <> 0 And PI_CanCommit = True) And (NowTran = True) Then
                m_Com01.RollBack()
                NowTran = False
            End If

        End Try
    End Function

    ''' <summary>
    ''' 整備分類マスタのロックを行う
    ''' </summary>
    ''' <param name="PI_Cd">ロックする整備分類コード</param>
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                 ByRef PO_ErrMsg As String, _
                                 Optional ByVal PI_OldCnter As Integer = -1 _
                                ) As Integer
        Dim CoRet As Com01Def.Com01Err
        Dim SQLSt As String
        Dim Ds As DataSet = Nothing

        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""
            SQLSt = ""
            ' UPDLOCK keeps an update lock on the row until the surrounding transaction ends.
            ' Callers therefore run this inside the transaction that later updates or deletes the
            ' row, so no other session can change it in between.
            SQLSt = "SELECT CNTER FROM M72_SEIBI_BNR WITH (UPDLOCK) "
            SQLSt &= "WHERE "
            SQLSt &= " SEIBI_BNR_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            SQLSt &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "


            Ds = New DataSet
            CoRet = m_Com01.ExecuteAdapter(SQLSt, _
                                           Ds, _
                                           "")
            ' LockErr and unexpected codes keep -255. Ok continues to the counter check. Inv means
            ' the row no longer exists and gives -150.
            Select Case CoRet
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_Cd & "])"
                    Exit Function

                Case Com01Def.Com01Err.Ok
                    ''---- upd start ---------------------------------
                    'レコード更新カウンタがPI_OldCnterと異なる場合は、他の端末で更新されているためエラー
                    If PI_OldCnter <> -1 Then
                        ' The counter is compared only when the caller supplied one; any value
                        ' other than -1 must equal the current CNTER exactly.
                        If CInt(Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_Cd & "])"
                            FncLockMyRec = -100
                            Exit Function
                        End If
                    End If
                    ''---- upd end -----------------------------------

                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_Cd & "])"
                    FncLockMyRec = -150
                    Exit Function

                Case Else
                    PO_ErrMsg = "整備分類マスタのロックに失敗しました。"
                    PO_ErrMsg &= "(整備分類マスタ　整備分類コード[" & PI_Cd & "])"
                    Exit Function
            End Select

            Call Ds.Dispose()
            Ds = Nothing

            FncLockMyRec = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name

        Finally
            Try
                If Ds Is Nothing = False Then Call Ds.Dispose()
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' Refuses deletion while the code is still referenced. The loop currently covers only M52_HIN
    ''' (TblNo 0), so checking another table means raising the loop bound and adding a branch that
    ''' sets TblNm and TblJpnNm.
    ''' </summary>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim CoRet As Com01Def.Com01Err
        Dim SQLSt As String
        Dim Ds As DataSet = Nothing
        Dim TblNo As Integer
        Dim TblNm As String       'チェック対象テーブル名
        Dim TblJpnNm As String    '"　　　　　で使用されているため削除できません"の部分の文字列
        Dim TblJKeyNm As String   'チェック対象テーブルの主キー列名

        FncDeleteCheck = -255

        Try
            PO_ErrMsg = ""

            '削除しようとしたコードを使用していないかの
            '存在チェックをテーブルの数だけ行う
            TblNm = ""
            TblJpnNm = ""
            ' Every checked table is assumed to hold the code in a column named SEIBI_BNR_CD and
            ' to have a KAISYA_CD column.
            TblJKeyNm = "SEIBI_BNR_CD"

            For TblNo = 0 To 0
                If TblNo = 0 Then
                    TblNm = "M52_HIN"
                    TblJpnNm = "商品マスタ"
                End If

                SQLSt = ""
                SQLSt = "SELECT " & TblJKeyNm & " FROM " & TblNm & " WHERE " & TblJKeyNm & " = '" & FncSqlStr(PI_DelCd) & "' "
                SQLSt &= " AND KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

                Ds = New DataSet
                CoRet = m_Com01.ExecuteAdapter(SQLSt, _
                                               Ds, _
                                               "")
                Select Case CoRet
                    ' Ok means at least one referencing row was found, so the function returns
                    ' -255 with a message naming the table. Inv means no reference was found and
                    ' the check moves on.
                    Case Com01Def.Com01Err.Ok
                        PO_ErrMsg = "この整備分類は" & TblJpnNm & "で使用されているため削除できません(整備分類コード[" & PI_DelCd & "])"
                        Exit Function

                    Case Com01Def.Com01Err.Inv
                        '何もしない

                    Case Else
                        PO_ErrMsg = TblJpnNm & "での使用チェックに失敗しました(整備分類コード[" & PI_DelCd & "])"
                        Exit Function
                End Select
                Call Ds.Dispose()
            Next TblNo

            FncDeleteCheck = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' 他マスタに存在した場合にも削除を行う
    ''' </summary>
    ''' <param name="PI_DelCd">削除する整備分類コード</param>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, _
                                      ByRef PO_ErrMsg As String _
                                     ) As Integer
        Dim CoRet As Com01Def.Com01Err
        Dim SQLSt As String
        Dim DelSQLSt As String
        Dim TblNm As String
        Dim TblJpnNm As String
        Dim TblJKeyNm As String
        Dim Ds As DataSet = Nothing
        Dim TblNo As Integer

        FncDeleteOtherMst = -255

        Try
            PO_ErrMsg = ""
            ' PI_DelCd is ByRef, so the trim also changes the caller's variable; FncDelete passes
            ' its own ByVal parameter.
            PI_DelCd = PI_DelCd.Trim()

            For TblNo = 0 To 0
                'チェックテーブル・削除テーブルの名称設定
                TblJKeyNm = ""
                TblNm = ""
                TblJpnNm = ""
                If TblNo = 0 Then
                    TblJKeyNm = "SEIBI_BNR_CD"
                    TblNm = "M71_SEIBI_TANKA"
                    TblJpnNm = "整備単価マスタ"
                End If

                'データ存在チェック後、存在した場合は削除実行
                SQLSt = ""
                ' The rows are first selected with UPDLOCK to lock them, and the DELETE is sent
                ' only when that select returns Ok.
                SQLSt = "SELECT " & TblJKeyNm & " FROM " & TblNm & " WITH (UPDLOCK) WHERE "
                SQLSt &= " " & TblJKeyNm & " = '" & FncSqlStr(PI_DelCd) & "' AND "
                SQLSt &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

                ' The previous iteration's DataSet is disposed before a new one is created; the
                ' Finally block disposes the last one.
                If Ds Is Nothing = False Then
                    Call Ds.Dispose()
                End If
                Ds = New DataSet
                CoRet = m_Com01.ExecuteAdapter(SQLSt, _
                                               Ds, _
                                               "")
                Select Case CoRet
                    Case Com01Def.Com01Err.Ok
                        DelSQLSt = ""
                        DelSQLSt = "DELETE FROM " & TblNm & " WHERE "
                        DelSQLSt &= " " & TblJKeyNm & " = '" & FncSqlStr(PI_DelCd) & "' AND "
                        DelSQLSt &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

                        ' Only codes below Ok count as a failed delete; any other result lets the
                        ' loop continue.
                        Select Case m_Com01.RunSql(DelSQLSt, 0)
                            Case Is < Com01Def.Com01Err.Ok  '失敗
                                PO_ErrMsg = TblJpnNm & "からの削除に失敗しました(整備分類コード[" & PI_DelCd & "])"
                                Exit Function

                            Case Else
                        End Select

                    ' Inv means no dependent rows exist, so there is nothing to delete for this
                    ' table.
                    Case Com01Def.Com01Err.Inv
                        '何もしない

                    Case Else
                        PO_ErrMsg = TblJpnNm & "からの削除に失敗しました(整備分類コード[" & PI_DelCd & "])"
                        Exit Function
                End Select
            Next

            FncDeleteOtherMst = 0

        Catch ex As Exception
            Dim MyStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        MyStackTrace.GetMethod.ReflectedType.ToString & vbCrLf & _
                        MyStackTrace.GetMethod.Name
        Finally
            Try
                If Ds Is Nothing = False Then Call Ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' SQL文に埋め込む文字列のシングルクォートをエスケープする
    ''' </summary>
    ''' <param name="PI_Val">埋め込む文字列</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Function FncSqlStr(ByVal PI_Val As String) As String
        ' Doubles each single quote so the value stays inside its quoted SQL literal; for example
        ' ab'c becomes ab''c.
        FncSqlStr = Replace(PI_Val, "'", "''")
    End Function

End Class
