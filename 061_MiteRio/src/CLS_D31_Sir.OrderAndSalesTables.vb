' Runs single SQL statements against the order tables D21_HTU_HD, D22_HTU_BD and D23_HTU_NYUUKA
' and the sales tables D11_URI_HD and D12_URI_BD, sending each through m_Com01.RunSql as literal
' SQL text built from the arguments. Every method follows the same contract: it returns -255
' unless it reaches its last step, clears PO_ErrMsg on entry, and then fills it on failure. For a
' lock conflict, key clash or other failure status, the message is Japanese text naming the table
' and keys; for an exception, it is the exception text plus the class and method name. The updates
' treat zero affected rows as failure, while the insert and the delete do not. None of these
' methods calls another, and nothing here opens or commits a transaction.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class CLS_D31_Sir

    '----------------------------------------------------------------------
    '　機能：更新処理(D21_HTU_HD)
    '　引数：ARG1 = PI/会社cd
    '　　　：ARG2 = PI/発注データNo
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Public Function Update_D21_HTU_HD(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_HDataNo As Integer,
                                     ByRef PO_ErrMsg As String
                                     ) As Integer

        ' RunSql fills this with the number of rows the UPDATE changed; it is read only after the
        ' status check, to detect a header that does not exist.
        Dim lngRecsAffected As Integer

        ' Preset to -255 so that every Exit Function below and the Catch path return the error
        ' code; only running through to the end of Try yields 0.
        Update_D21_HTU_HD = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String       'SQL文
            Dim rtn As Com01Def.Com01Err     '関数戻り値

            '(更新SQL文設定)
            strSql = ""
            ' CNTER is the only column changed, so the visible effect of this call is a counter
            ' bump plus proof that a header row exists for this data number and company.
            strSql = strSql & "UPDATE D21_HTU_HD SET "
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            ' PI_HDataNo is an Integer concatenated without quotes, so it becomes a numeric
            ' literal such as HDATA_NO = 1024.
            strSql = strSql & " HDATA_NO = " & PI_HDataNo & " AND "
            ' Single quotes in the company code are doubled so the value stays inside one string
            ' literal: A'B becomes 'A''B'.
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '(SQL実行)
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            ' Select Case stops at the first matching branch, so LockErr must stay above the
            ' catch-all below; moving it down would give lock conflicts the generic failure
            ' message.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(" & "発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function
                ' Any status other than Success that is not a lock conflict ends up here,
                ' including statuses that have no specific message in this method.
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbCrLf & "(" & "発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function
            End Select
            '(更新処理が実行されなかったときはエラーとする)
            If lngRecsAffected = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(" & "発注データヘッダ　データNo[" & PI_HDataNo & "])"
                Exit Function
            End If

            Update_D21_HTU_HD = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method, so the message ends with the
            ' declaring class and the method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：更新処理(D22_HTU_BD)
    '　引数：ARG1 = PI/会社cd
    '　　　：ARG2 = PI/ 発注データNo
    '　　　：ARG3 = PI/ 明細SEQ
    '　　　：ARG4 = PI/ 入荷FL 
    '　　　：ARG5 = PI/ 登録年月日
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Public Function Update_D22_HTU_BD(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_HDataNo As Integer,
                                     ByVal PI_HMeiSeq As Integer,
                                     ByVal PI_NyuukaFl As FKDef.genmNyuukaFl,
                                     ByVal PI_MntYmd As String,
                                     ByRef PO_ErrMsg As String
                                     ) As Integer

        Dim lngRecsAffected As Integer

        Update_D22_HTU_BD = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String       'SQL文
            Dim rtn As Com01Def.Com01Err     '関数戻り値

            '(更新SQL文設定)
            strSql = ""
            strSql = strSql & "UPDATE D22_HTU_BD SET "
            ' CInt writes the enum's underlying number, not its member name, into NYUUKA_FL.
            strSql = strSql & " NYUUKA_FL = " & CInt(PI_NyuukaFl) & ", "
            ' The same date string fills both MNT_YMD and CHG_YMD; the method neither formats nor
            ' checks it, so callers must pass it in the form the columns expect.
            strSql = strSql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' INPMAN takes gstrInpMan rather than a parameter, so the operator recorded is
            ' whatever that variable holds at call time.
            strSql = strSql & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            ' Detail rows are matched on data number, line SEQ and company together; all three
            ' must match for lngRecsAffected to be non-zero.
            strSql = strSql & " HDATA_NO = " & PI_HDataNo & " AND "
            strSql = strSql & " HMEI_SEQ = " & PI_HMeiSeq & " AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '(SQL実行)
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            ' The branches are ordered as in the header update: LockErr first, then every other
            ' non-Success status.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(" & "発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Exit Function
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "発注データボディの更新に失敗しました。" & vbCrLf & "(" & "発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Exit Function
            End Select
            '(更新処理が実行されなかったときはエラーとする)
            If lngRecsAffected = 0 Then
                ' The message carries both the data number and the line SEQ, because either could
                ' be the reason no detail row matched.
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(" & "発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                Exit Function
            End If

            Update_D22_HTU_BD = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try


    End Function

    '----------------------------------------------------------------------
    '　機能：追加処理メイン(D23_HTU_NYUUKA)
    '　引数：ARG1 = PI/会社cd
    '　　　：ARG2 = PI/発注データNo
    '　　　：ARG2 = PI/発注NO(自動付番)
    '　　　：ARG3 = PI/発注明細SEQ
    '　　　：ARG4 = PI/入荷№(D22_HTU_BD.入荷No)
    '　　　：ARG5 = PI/仕入データNo       
    '　　　：ARG6 = PI/明細SEQ         
    '　　　：ARG7 = PI/仕入数量       
    '　　　：ARG8 = PI/仕入金額         
    '　　　：ARG9 = PI/登録年月日
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Private Function Insert_D23_HTU_NYUUKA(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_HDataNo As Integer,
                                     ByVal PI_HtuNo As String,
                                     ByVal PI_HMeiSeq As Integer,
                                     ByVal PI_NyuukaNo As Integer,
                                     ByVal PI_SirDataNo As Integer,
                                     ByVal PI_SirMeiSeq As Integer,
                                     ByVal PI_SirSur As Decimal,
                                     ByVal PI_SirKin As Decimal,
                                     ByVal PI_MntYmd As String,
                                     ByRef PO_ErrMsg As String
                                     ) As Integer

        Dim lngRecsAffected As Integer

        ' Preset to -255 as in the other methods, so the PrKeyErr, LockErr and failure exits and
        ' the Catch all return the error code.
        Insert_D23_HTU_NYUUKA = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String       'SQL文
            Dim rtn As Com01Def.Com01Err     '関数戻り値

            '(追加SQL文設定)
            strSql = ""
            ' The column list and the VALUES list are matched by position, so a new column has to
            ' be added at the same place in both.
            strSql = strSql & "INSERT INTO D23_HTU_NYUUKA ("
            strSql = strSql & " KAISYA_CD, "
            strSql = strSql & " HDATA_NO, "
            strSql = strSql & " HTU_NO, "
            strSql = strSql & " HMEI_SEQ, "
            strSql = strSql & " NYUUKA_NO, "
            strSql = strSql & " SIR_DATA_NO, "
            strSql = strSql & " MEI_SEQ, "
            strSql = strSql & " SIR_SUR, "
            strSql = strSql & " SIR_KIN, "
            strSql = strSql & " TRK_YMD, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " CHG_YMD, "
            strSql = strSql & " INPMAN "
            strSql = strSql & ") VALUES ("
            strSql = strSql & " '" & Replace(PI_KaisyaCd, "'", "''") & "', "
            strSql = strSql & " " & PI_HDataNo & ", "
            ' The order number is trimmed, then left-padded with spaces to nine characters, before
            ' Com06_ForSql is applied: " 123 " becomes six spaces followed by 123. PadLeft leaves
            ' a longer value unchanged, and a Nothing argument throws here, which the Catch turns
            ' into -255.
            strSql = strSql & " '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', "
            strSql = strSql & " " & PI_HMeiSeq & ", "
            strSql = strSql & " " & PI_NyuukaNo & ", "
            strSql = strSql & " " & PI_SirDataNo & ", "
            strSql = strSql & " " & PI_SirMeiSeq & ", "
            ' The Decimal quantity and amount are concatenated without quotes, so the SQL receives
            ' them as numeric literals taken from each Decimal's string form.
            strSql = strSql & " " & PI_SirSur & ", "
            strSql = strSql & " " & PI_SirKin & ", "
            ' PI_MntYmd fills TRK_YMD, MNT_YMD and CHG_YMD alike, so a new history row starts with
            ' all three dates equal.
            strSql = strSql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " '" & Replace(gstrInpMan, "'", "''") & "' "
            strSql = strSql & ")"

            '(SQL実行)
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            ' PrKeyErr is tested first, so a row that repeats an existing primary key gets its own
            ' message; LockErr comes next, and any other failure last.
            Select Case rtn
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(" & "発注入荷履歴　データNo[" & PI_HDataNo & "]　発注明細SEQ[" & PI_HMeiSeq & "]　入荷No[" & PI_NyuukaNo & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(" & "発注入荷履歴　データNo[" & PI_HDataNo & "]　発注明細SEQ[" & PI_HMeiSeq & "]　入荷No[" & PI_NyuukaNo & "])"
                    Exit Function
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "発注入荷履歴の追加に失敗しました。" & vbCrLf & "(" & "発注入荷履歴　データNo[" & PI_HDataNo & "]　発注明細SEQ[" & PI_HMeiSeq & "]　入荷No[" & PI_NyuukaNo & "])"
                    Exit Function
            End Select

            ' There is no affected-row check after the INSERT; a Success status alone counts as
            ' success.
            Insert_D23_HTU_NYUUKA = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try


    End Function

    '----------------------------------------------------------------------
    '　機能：更新処理(D23_HTU_NYUUKA)
    '　引数：ARG1 = PI/会社cd
    '　　　：ARG2 = PI/仕入データNo
    '　　　：ARG3 = PI/明細SEQ
    '　　　：ARG4 = PI/仕入数量
    '　　　：ARG5 = PI/仕入金額
    '　　　：ARG6 = PI/登録年月日
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Private Function Update_D23_HTU_NYUUKA(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_SirDataNo As Integer,
                                     ByVal PI_SirMeiSeq As Integer,
                                     ByVal PI_SirSur As Decimal,
                                     ByVal PI_SirKin As Decimal,
                                     ByVal PI_MntYmd As String,
                                     ByRef PO_ErrMsg As String
                                     ) As Integer

        Dim lngRecsAffected As Integer

        Update_D23_HTU_NYUUKA = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String       'SQL文
            Dim rtn As Com01Def.Com01Err      '関数戻り値

            '(更新SQL文設定)
            strSql = ""
            ' Rows are found by purchase data number and purchase line SEQ, not by order keys, so
            ' every history row matching that pair for the company is overwritten with the new
            ' quantity and amount.
            strSql = strSql & "UPDATE D23_HTU_NYUUKA "
            strSql = strSql & "SET "
            strSql = strSql & " SIR_SUR = " & PI_SirSur & ", "
            strSql = strSql & " SIR_KIN = " & PI_SirKin & ", "
            strSql = strSql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            ' Unlike the order-detail update, this does not touch NYUUKA_FL or any order key; only
            ' the quantity, amount, dates, operator and counter change.
            strSql = strSql & " CNTER = CNTER + 1 "
            strSql = strSql & "WHERE "
            strSql = strSql & " SIR_DATA_NO = " & PI_SirDataNo & " AND "
            strSql = strSql & " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            ' The company condition here comes from PI_KaisyaCd.
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '(SQL実行)
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Exit Function
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。" & vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Exit Function
            End Select
            '(更新処理が実行されなかったときはエラーとする)
            If lngRecsAffected = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                Exit Function
            End If

            Update_D23_HTU_NYUUKA = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：削除処理メイン(D23_HTU_NYUUKA)
    '　引数：ARG1 = PI/会社cd
    '　　　：ARG2 = PI/仕入データNo
    '　　　：ARG3 = PI/明細SEQ
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Private Function Delete_D23_HTU_NYUUKA(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_SirDataNo As Integer,
                                     ByRef PO_ErrMsg As String,
        Optional ByVal PI_SirMeiSeq As Integer = -1
                                     ) As Integer

        ' Preset to -255 so the two failure branches and the Catch return the error code.
        Delete_D23_HTU_NYUUKA = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String       'SQL文
            Dim rtn As Com01Def.Com01Err      '関数戻り値

            '(削除SQL文設定)
            strSql = ""
            strSql = strSql & "DELETE FROM D23_HTU_NYUUKA "
            strSql = strSql & "WHERE "
            strSql = strSql & " SIR_DATA_NO = " & PI_SirDataNo & " AND "
            ' -1 is the default for the optional line SEQ. When it is passed or left out, the
            ' MEI_SEQ condition is dropped and every row for the purchase data number and company
            ' is deleted, so a line SEQ whose real value is -1 cannot be singled out.
            If PI_SirMeiSeq <> -1 Then
                strSql = strSql & " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            End If
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            '(SQL実行)
            Dim lngRecsAffected As Integer = 0
            ' lngRecsAffected is filled but never compared, so deleting zero rows still returns 0
            ' and the call succeeds when no history exists yet.
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The key text shows the given line SEQ, or 全て when the sentinel made the
                    ' delete cover every line of the purchase data.
                    If PI_SirMeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                    End If
                    Exit Function
                ' Every non-Success status other than LockErr ends up here; the message text is
                ' built the same way as in the lock branch above.
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。"
                    If PI_SirMeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(" & "発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

            ' Reached only when RunSql returned Success, whatever the number of rows removed.
            Delete_D23_HTU_NYUUKA = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：更新処理(D11_URI_HD)
    '　引数：ARG1 = PI/会社cd
    '　　　：ARG2 = PI/売上データNo
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Public Function Update_D11_URI_HD(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_DataNo As Integer,
                                     ByRef PO_ErrMsg As String
                                     ) As Integer

        Dim lngRecsAffected As Integer

        Update_D11_URI_HD = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String      'SQL文
            Dim rtn As Com01Def.Com01Err        '関数戻り値

            '(更新SQL文設定)
            strSql = ""
            ' As with the order header, only the counter changes; the point of the call is the
            ' increment plus the existence check below.
            strSql = strSql & "UPDATE D11_URI_HD SET "
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " DATA_NO = " & PI_DataNo & " AND "        'データNo
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "   '会社cd

            '(SQL実行)
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            ' The status order is LockErr before the catch-all, for the same reason as in the
            ' order-header update.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(" & "売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf & "(" & "売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
            End Select
            '(更新処理が実行されなかったときはエラーとする)
            If lngRecsAffected = 0 Then
                ' Zero rows means no sales header matched both the data number and the company.
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(" & "売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            Update_D11_URI_HD = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------
    '　機能：更新処理(D12_URI_BD)
    '　引数：ARG1 = PI/ 会社cd
    '　　　：ARG2 = PI/ 売上データNo
    '　　　：ARG3 = PI/ 明細SEQ
    '　　　：ARG5 = PI/ 仕入データNo 
    '　　　：ARG6 = PI/ 登録年月日(自動編集)
    '　引値：   0 = 正常終了
    '　　　：-255 = エラー発生
    '----------------------------------------------------------------------
    Public Function Update_D12_URI_BD(
                                     ByVal PI_KaisyaCd As String,
                                     ByVal PI_DataNo As Integer,
                                     ByVal PI_MeiSeq As Integer,
                                     ByVal PI_SirDataNo As Integer,
                                     ByVal PI_MntYmd As String,
                                     ByRef PO_ErrMsg As String
                                     ) As Integer

        Dim lngRecsAffected As Integer

        Update_D12_URI_BD = -255
        Try
            '(出力変数初期化)
            PO_ErrMsg = ""

            '(ローカル変数宣言)
            Dim strSql As String      'SQL文
            Dim rtn As Com01Def.Com01Err        '関数戻り値

            '(更新SQL文設定)
            strSql = ""
            strSql = strSql & "UPDATE D12_URI_BD SET "
            ' Overwrites SIR_DATA_NO on the sales detail line with PI_SirDataNo; passing 0 or any
            ' other number is written as given, with no lookup.
            strSql = strSql & " SIR_DATA_NO = " & PI_SirDataNo & ", "
            ' The same date string is written to both MNT_YMD and CHG_YMD, unformatted, exactly as
            ' in the order-detail update.
            strSql = strSql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " DATA_NO = " & PI_DataNo & " AND "         'データNo
            strSql = strSql & " MEI_SEQ = " & PI_MeiSeq & " AND "      '明細SEQ
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "   '会社cd

            '(SQL実行)
            rtn = m_Com01.RunSql(strSql, lngRecsAffected)

            ' The status checks follow the same order as in the other updates: LockErr first, then
            ' any non-Success status.
            Select Case rtn
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(" & "売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Exit Function
                Case Is <> Com01Def.Com01Err.Success
                    PO_ErrMsg = "売上データボディの更新に失敗しました。" & vbCrLf & "(" & "売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Exit Function
            End Select
            '(更新処理が実行されなかったときはエラーとする)
            If lngRecsAffected = 0 Then
                ' A Success status with no changed row means the data number, line SEQ and company
                ' matched no sales detail.
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(" & "売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                Exit Function
            End If

            Update_D12_URI_BD = 0

        Catch ex As Exception
            ' The Catch captures the exception text plus the class and method name, leaving the
            ' return value at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

End Class
