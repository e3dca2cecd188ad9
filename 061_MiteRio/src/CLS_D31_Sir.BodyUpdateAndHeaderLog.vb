' Builds SQL text for the purchase-data body table D32_SIR_BD and the header log table
' DR31_SIR_HD_LOG, and runs each statement through m_Com01.RunSql. Two update methods rewrite one
' body row picked by company, data number, detail SEQ and line kind: one for normal lines, one for
' sub lines whose price and tax columns come from a second structure. The delete method removes
' body rows with optional filters, and the log method copies the matching D31_SIR_HD header row
' into the log table. Every method starts at -255, clears PO_ErrMsg, turns a RunSql status into a
' message, and sets 0 only once every check has passed.
Imports System.Text

Partial Public Class CLS_D31_Sir

#Region "D32_SIR_BD更新系関数"

    ''' <summary>
    ''' D32_SIR_BD 更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_BdStruct">構造体(仕入データBD)</param>
    ''' <param name="PI_MntYmd">更新時刻</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常、0:以外エラー</returns>
    ''' <remarks>機能に応じてカラムを設定する</remarks>
    Public Function Update_D32_SIR_BD_NrmLine(ByVal PI_KaisyaCd As String,
                                              ByVal PI_DataNo As Integer,
                                              ByRef PI_BdStruct As gtypSirBd,
                                              ByVal PI_MntYmd As String,
                                              ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result; every Exit Function before the last line of the Try leaves
        ' it in place, so callers can test for "not 0" without knowing which check failed.
        Update_D32_SIR_BD_NrmLine = -255

        Try
            Dim strSQL As New System.Text.StringBuilder()

            Dim lngSts As Com01Def.Com01Err
            Dim intRecCount As Integer

            '------------------------------
            'UPDATE文作成
            '------------------------------
            PO_ErrMsg = ""
            ' The builder is new, so clearing it changes nothing here; the statement is built as
            ' one UPDATE whose SET list ends without a trailing comma at CNTER.
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE D32_SIR_BD SET ")
            ' Numeric fields are joined to the text as they are, with no quotes, while text fields
            ' are put in quotes after passing through Com06_ForSql; columns with an N prefix are
            ' sent as Unicode literals.
            strSQL.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            strSQL.AppendLine(" DENKU_CD = '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            strSQL.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            ' The order number is trimmed and then right-aligned to nine characters, so " 123 " is
            ' stored as six spaces followed by "123"; a value longer than nine characters is not
            ' cut by PadLeft. HTU_NO below follows the same rule.
            strSQL.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            strSQL.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            strSQL.AppendLine(" HDATA_NO = " & PI_BdStruct.HDATA_NO & ", ")
            strSQL.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_BdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            strSQL.AppendLine(" HMEI_SEQ = " & PI_BdStruct.HMEI_SEQ & ", ")
            strSQL.AppendLine(" SOUKO_CD = '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            strSQL.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            strSQL.AppendLine(" HIN_NM1 = N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            strSQL.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD = '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            strSQL.AppendLine(" KAZEI_CD = '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            strSQL.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            strSQL.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            strSQL.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            strSQL.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            strSQL.AppendLine(" TANKA_ZEIOFF = " & PI_BdStruct.TANKA_ZEIOFF & ", ")
            strSQL.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            strSQL.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            strSQL.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            strSQL.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            strSQL.AppendLine(" KAIK_IKKATUZEI = " & PI_BdStruct.KAIK_IKKATUZEI & ", ")
            strSQL.AppendLine(" MIHA_IKKATUZEI = " & PI_BdStruct.MIHA_IKKATUZEI & ", ")
            strSQL.AppendLine(" SYUKKA_DATA_NO = " & PI_BdStruct.SYUKKA_DATA_NO & ", ")
            strSQL.AppendLine(" URI_DATA_NO = " & PI_BdStruct.URI_DATA_NO & ", ")
            strSQL.AppendLine(" URI_MEI_SEQ = " & PI_BdStruct.URI_MEI_SEQ & ", ")
            strSQL.AppendLine(" KENSYU_DATA_NO = " & PI_BdStruct.KENSYU_DATA_NO & ", ")
            strSQL.AppendLine(" KENSYU_MEI_SEQ = " & PI_BdStruct.KENSYU_MEI_SEQ & ", ")
            strSQL.AppendLine(" TUKISU = " & PI_BdStruct.TUKISU & ", ")
            strSQL.AppendLine(" NISSU = " & PI_BdStruct.NISSU & ", ")
            strSQL.AppendLine(" KIKAN_FROM = '" & Com06_ForSql(PI_BdStruct.KIKAN_FROM, False) & "', ")
            strSQL.AppendLine(" KIKAN_TO = '" & Com06_ForSql(PI_BdStruct.KIKAN_TO, False) & "', ")
            strSQL.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            strSQL.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            ' Every row written here is stamped with the fixed program id 'C22' and the terminal
            ' name from FK01.gstrTanmatuName, not with values from the structure.
            strSQL.AppendLine(" MNT_PG_ID = 'C22', ")
            strSQL.AppendLine(" MNT_PC_NM = N'" & Com06_ForSql(FK01.gstrTanmatuName, False) & "', ")
            strSQL.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' MNT_YMD and CHG_YMD both take the same caller-supplied time, so one call leaves them
            ' equal.
            strSQL.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            strSQL.AppendLine(" INPMAN = '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' The counter is raised by the database from its current value, so each successful
            ' update adds exactly 1 whatever the structure holds.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            ' In Visual Basic, joining an enum value to a string gives its number, so the row kind
            ' is matched as a number; this method only ever touches normal lines.
            strSQL.AppendLine(" GYO_SYU_FL = " & genmGyoSyuFl.NrmLine & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            lngSts = m_Com01.RunSql(strSQL.ToString, intRecCount)

            ' RunSql reports its outcome as a Com01Err status: the lock status and any other
            ' non-zero status each give their own message, and 0 goes on to the row count check.
            Select Case lngSts
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    ' Leaving here keeps the -255 result set at the top of the method, and the
                    ' message names the data number and detail SEQ.
                    Exit Function
                Case 0
                    '正常
                Case Else
                    '異常
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。" & vbCrLf &
                                "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select
            ' A status of 0 alone is not taken as success: if the WHERE keys match no row,
            ' intRecCount stays 0 and the call is reported as having found nothing to update.
            If intRecCount = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function
            End If

            ' Reached only when the status is 0 and at least one row was counted.
            Update_D32_SIR_BD_NrmLine = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken inside the Catch is this method itself, so the
            ' message ends with this class name and this method name after the exception text.
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' D32_SIR_BD 更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_BdStruct">構造体(仕入データBD)</param>
    ''' <param name="PI_GyoSyuFl">行種類フラグ</param>
    ''' <param name="PI_Bd2Struct">構造体(仕入データBD2)</param>
    ''' <param name="PI_MntYmd">更新時刻</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常、0:以外エラー</returns>
    ''' <remarks>機能に応じてカラムを設定する</remarks>
    Public Function Update_D32_SIR_BD_SubLine(ByVal PI_KaisyaCd As String,
                                              ByVal PI_DataNo As Integer,
                                              ByRef PI_BdStruct As gtypSirBd,
                                              ByVal PI_GyoSyuFl As FKDef.genmGyoSyuFl,
                                              ByRef PI_Bd2Struct As gtypSirBd2,
                                              ByVal PI_MntYmd As String,
                                              ByRef PO_ErrMsg As String) As Integer

        ' Same failure default and error handling as the normal-line update; only the SET list and
        ' the row kind in the WHERE clause differ.
        Update_D32_SIR_BD_SubLine = -255

        Try
            Dim strSQL As New System.Text.StringBuilder()

            Dim lngSts As Com01Def.Com01Err
            Dim intRecCount As Integer

            '------------------------------
            'UPDATE文作成
            '------------------------------
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE D32_SIR_BD SET ")
            ' Keys, goods, quantity, unit name, the linked numbers and the period come from
            ' PI_BdStruct, while tax code, tax rate, price and amounts come from PI_Bd2Struct.
            strSQL.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            strSQL.AppendLine(" DENKU_CD = '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            strSQL.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            strSQL.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            strSQL.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            strSQL.AppendLine(" HDATA_NO = " & PI_BdStruct.HDATA_NO & ", ")
            strSQL.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_BdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            strSQL.AppendLine(" HMEI_SEQ = " & PI_BdStruct.HMEI_SEQ & ", ")
            strSQL.AppendLine(" SOUKO_CD = '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            strSQL.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            ' For a KihonLine row the goods name is forced to the fixed text 基本料; for any other
            ' row kind HIN_NM1 is left out of the SET list, so the stored name stays unchanged.
            If PI_GyoSyuFl = FKDef.genmGyoSyuFl.KihonLine Then
                strSQL.AppendLine(" HIN_NM1 = N'" & "基本料" & "', ")
            End If
            strSQL.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            ' HIN_SYU_CD follows the same rule: fixed '061' for KihonLine, otherwise the column is
            ' not written.
            If PI_GyoSyuFl = FKDef.genmGyoSyuFl.KihonLine Then
                strSQL.AppendLine(" HIN_SYU_CD = '" & "061" & "', ")
            End If
            ' Unlike the normal-line update, this SET list has no TANKA_ZEIOFF or MIHA_IKKATUZEI,
            ' so those columns keep their stored values on sub lines.
            strSQL.AppendLine(" KAZEI_CD = '" & Com06_ForSql(PI_Bd2Struct.KAZEI_CD, False) & "', ")
            strSQL.AppendLine(" ZEIRIT = " & PI_Bd2Struct.ZEIRIT & ", ")
            strSQL.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            strSQL.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            strSQL.AppendLine(" TANKA = " & PI_Bd2Struct.TANKA & ", ")
            strSQL.AppendLine(" KIN = " & PI_Bd2Struct.KIN & ", ")
            strSQL.AppendLine(" ZEIOFF = " & PI_Bd2Struct.ZEIOFF & ", ")
            strSQL.AppendLine(" ZEI = " & PI_Bd2Struct.ZEI & ", ")
            strSQL.AppendLine(" IKKATUZEI = " & PI_Bd2Struct.IKKATUZEI & ", ")
            ' KAIK_IKKATUZEI is given the same PI_Bd2Struct.IKKATUZEI value as IKKATUZEI, so after
            ' this update the two columns hold equal amounts.
            strSQL.AppendLine(" KAIK_IKKATUZEI = " & PI_Bd2Struct.IKKATUZEI & ", ")
            strSQL.AppendLine(" SYUKKA_DATA_NO = " & PI_BdStruct.SYUKKA_DATA_NO & ", ")
            strSQL.AppendLine(" URI_DATA_NO = " & PI_BdStruct.URI_DATA_NO & ", ")
            strSQL.AppendLine(" URI_MEI_SEQ = " & PI_BdStruct.URI_MEI_SEQ & ", ")
            strSQL.AppendLine(" KENSYU_DATA_NO = " & PI_BdStruct.KENSYU_DATA_NO & ", ")
            strSQL.AppendLine(" KENSYU_MEI_SEQ = " & PI_BdStruct.KENSYU_MEI_SEQ & ", ")
            ' SIME_YMD_AUTO is written only by this sub-line update; the normal-line update leaves
            ' it untouched.
            strSQL.AppendLine(" SIME_YMD_AUTO = '" & Com06_ForSql(PI_BdStruct.SIME_YMD_AUTO, False) & "', ")
            strSQL.AppendLine(" TUKISU = " & PI_BdStruct.TUKISU & ", ")
            strSQL.AppendLine(" NISSU = " & PI_BdStruct.NISSU & ", ")
            strSQL.AppendLine(" KIKAN_FROM = '" & Com06_ForSql(PI_BdStruct.KIKAN_FROM, False) & "', ")
            strSQL.AppendLine(" KIKAN_TO = '" & Com06_ForSql(PI_BdStruct.KIKAN_TO, False) & "', ")
            strSQL.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            strSQL.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            strSQL.AppendLine(" MNT_PG_ID = 'C22', ")
            strSQL.AppendLine(" MNT_PC_NM = N'" & Com06_ForSql(FK01.gstrTanmatuName, False) & "', ")
            strSQL.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            strSQL.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            strSQL.AppendLine(" INPMAN = '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            ' The caller's row kind selects the row, so the same data number and detail SEQ can
            ' hold separate rows for each kind and only the row of the given kind is changed.
            strSQL.AppendLine(" GYO_SYU_FL = " & PI_GyoSyuFl & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            lngSts = m_Com01.RunSql(strSQL.ToString, intRecCount)

            Select Case lngSts
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case 0
                    '正常
                Case Else
                    '異常
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。" & vbCrLf &
                                "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select
            ' As in the normal-line update, zero rows counted is treated as a failure with its own
            ' message.
            If intRecCount = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                Exit Function
            End If

            ' Success is set only after both the status check and the row count check have passed.
            Update_D32_SIR_BD_SubLine = 0

        Catch ex As Exception
            ' Same frame-0 lookup as the other methods, so the message names this method.
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' D32_SIR_BD削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_MeiSeq">明細SEQ</param>
    ''' <param name="PI_GyoSyuFl">行種類フラグ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    Public Function Delete_D32_SIR_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String,
                                      Optional PI_MeiSeq As Integer = -1,
                                      Optional PI_GyoSyuFl As Integer = -1) As Integer

        ' Unlike the update methods, this method does not check a row count, so a delete that
        ' matches no row still returns 0 when the status is 0.
        Delete_D32_SIR_BD = -255

        Try
            PO_ErrMsg = ""
            Dim lngSts As Com01Def.Com01Err
            ' The statement is built as a plain string, and each optional condition ends with "
            ' AND " so the company code condition always closes the WHERE clause.
            Dim strSQL As String = ""

            'DELETE文作成
            strSQL += "DELETE FROM D32_SIR_BD "
            strSQL += "WHERE "
            ' The data number is always a condition, so a call can never reach body rows of other
            ' data numbers.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            ' -1 means "any detail SEQ": the condition is left out and every detail of the data
            ' number is deleted, so -1 itself can never be used as a real SEQ filter.
            If PI_MeiSeq <> -1 Then
                strSQL = strSQL & " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            ' The same -1 rule applies to the row kind; for example data number 100, SEQ -1 and
            ' row kind 2 gives "WHERE DATA_NO = 100 AND GYO_SYU_FL = 2 AND KAISYA_CD = '…'".
            If PI_GyoSyuFl <> -1 Then
                strSQL = strSQL & " GYO_SYU_FL = " & PI_GyoSyuFl & " AND "
            End If
            ' The company code condition is added last and has no trailing AND, which keeps the
            ' statement valid whichever optional conditions were added.
            strSQL = strSQL & " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            'SQL実行
            lngSts = m_Com01.RunSql(strSQL, 0)

            ' The literal 0 is passed where the update methods pass a counter, so no row count is
            ' available for this call.
            Select Case lngSts
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message repeats the filters that were used and shows 全て for any filter
                    ' left at -1, so the reader can see how wide the failed delete was.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    If PI_GyoSyuFl <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & "　行種類フラグ[" & PI_GyoSyuFl & "]"
                    Else
                        PO_ErrMsg = PO_ErrMsg & "　行種類フラグ[全て]"
                    End If
                    Exit Function
                ' A status of 0 is success whatever number of rows was removed, including none.
                Case 0
                    '正常
                Case Else
                    ' Any other non-zero status builds the same filter details as the lock case,
                    ' only with a different first line.
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(仕入データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    If PI_GyoSyuFl <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & "　行種類フラグ[" & PI_GyoSyuFl & "]"
                    Else
                        PO_ErrMsg = PO_ErrMsg & "　行種類フラグ[全て]"
                    End If
                    Exit Function
            End Select

            ' Reached only for status 0.
            Delete_D32_SIR_BD = 0

        Catch ex As Exception
            ' Same frame-0 lookup; the message ends with this class and this method name.
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod.Name
            Exit Function
        End Try
    End Function

#End Region

#Region "DR31_SIR_HD_LOG更新系関数"

    ''' <summary>
    ''' DR31_SIR_HD_LOG追加処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_LogKbn">LOG区分</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <returns>0:正常、0:以外エラー</returns>
    ''' <remarks>LOGテーブルに追加する</remarks>
    Public Function Insert_DR31_SIR_HD_LOG(ByVal PI_KaisyaCd As String,
                                           ByVal PI_DataNo As Integer,
                                           ByVal PI_LogKbn As FKDef.genmLogKbn,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        ' Failure default as in the other methods; the insert copies the header instead of taking
        ' values from a structure.
        Insert_DR31_SIR_HD_LOG = -255

        Try

            Dim strSQL As New System.Text.StringBuilder()

            Dim lngSts As Com01Def.Com01Err

            '------------------------------
            'INSERT文作成
            '------------------------------
            'LOGテーブル
            PO_ErrMsg = ""
            strSQL.Length = 0
            ' The column list and the SELECT list below must stay in the same order and the same
            ' count, because INSERT … SELECT fills columns by position.
            strSQL.AppendLine("INSERT INTO DR31_SIR_HD_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" SETL_YMD, ")
            strSQL.AppendLine(" MON_SIMYMD, ")
            strSQL.AppendLine(" DEN_YMD, ")
            strSQL.AppendLine(" HAIT_YMD, ")
            strSQL.AppendLine(" DEN_NO, ")
            strSQL.AppendLine(" SIHSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" SIRSK_NM1, ")
            strSQL.AppendLine(" SIRSK_NM2, ")
            strSQL.AppendLine(" GOTANTOU, ")
            strSQL.AppendLine(" GENKAKE_FL, ")
            strSQL.AppendLine(" TAX_PROC_FL, ")
            strSQL.AppendLine(" HDATA_NO, ")
            strSQL.AppendLine(" HTU_NO, ")
            strSQL.AppendLine(" TAN_CD, ")
            strSQL.AppendLine(" BUKA_CD, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" GENBA_CD, ")
            strSQL.AppendLine(" POST_NO, ")
            strSQL.AppendLine(" ADR1, ")
            strSQL.AppendLine(" ADR2, ")
            strSQL.AppendLine(" TELNO, ")
            strSQL.AppendLine(" SIME_YMD, ")
            strSQL.AppendLine(" KEIJO_FL, ")
            strSQL.AppendLine(" TEKI_CD, ")
            strSQL.AppendLine(" TEKI_NM, ")
            strSQL.AppendLine(" MEMO, ")
            strSQL.AppendLine(" FILE_PATH, ")
            strSQL.AppendLine(" SIME_SAKUSEI_FL, ")
            strSQL.AppendLine(" CHECK_FL, ")
            strSQL.AppendLine(" DEN_FL, ")
            strSQL.AppendLine(" TENSO_FL, ")
            strSQL.AppendLine(" TOTAL_KIN, ")
            strSQL.AppendLine(" LINE_CNT, ")
            strSQL.AppendLine(" LOG_FL, ")
            strSQL.AppendLine(" MNT_PG_ID, ")
            strSQL.AppendLine(" MNT_PC_NM, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" CHG_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") ")
            ' The values are read from the current D31_SIR_HD row, so the log stores the header as
            ' it stands when this method runs.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SH.KAISYA_CD, ")
            strSQL.AppendLine(" SH.DATA_NO, ")
            strSQL.AppendLine(" SH.SETL_YMD, ")
            strSQL.AppendLine(" SH.MON_SIMYMD, ")
            strSQL.AppendLine(" SH.DEN_YMD, ")
            strSQL.AppendLine(" SH.HAIT_YMD, ")
            strSQL.AppendLine(" SH.DEN_NO, ")
            strSQL.AppendLine(" SH.SIHSK_CD, ")
            strSQL.AppendLine(" SH.SIRSK_CD, ")
            strSQL.AppendLine(" SH.SIRSK_NM1, ")
            strSQL.AppendLine(" SH.SIRSK_NM2, ")
            strSQL.AppendLine(" SH.GOTANTOU, ")
            strSQL.AppendLine(" SH.GENKAKE_FL, ")
            strSQL.AppendLine(" SH.TAX_PROC_FL, ")
            strSQL.AppendLine(" SH.HDATA_NO, ")
            strSQL.AppendLine(" SH.HTU_NO, ")
            strSQL.AppendLine(" SH.TAN_CD, ")
            strSQL.AppendLine(" SH.BUKA_CD, ")
            strSQL.AppendLine(" SH.JIGYOU_CD, ")
            strSQL.AppendLine(" SH.TOKSK_CD, ")
            strSQL.AppendLine(" SH.GENBA_CD, ")
            strSQL.AppendLine(" SH.POST_NO, ")
            strSQL.AppendLine(" SH.ADR1, ")
            strSQL.AppendLine(" SH.ADR2, ")
            strSQL.AppendLine(" SH.TELNO, ")
            strSQL.AppendLine(" SH.SIME_YMD, ")
            strSQL.AppendLine(" SH.KEIJO_FL, ")
            strSQL.AppendLine(" SH.TEKI_CD, ")
            strSQL.AppendLine(" SH.TEKI_NM, ")
            strSQL.AppendLine(" SH.MEMO, ")
            strSQL.AppendLine(" SH.FILE_PATH, ")
            strSQL.AppendLine(" SH.SIME_SAKUSEI_FL, ")
            strSQL.AppendLine(" SH.CHECK_FL, ")
            strSQL.AppendLine(" SH.DEN_FL, ")
            ' TENSO_FL is changed only when the log kind is Delete and FK01.gunyAKAKUROTENKI_KBN
            ' is Ari; in every other case it is copied unchanged.
            If (PI_LogKbn = FKDef.genmLogKbn.Delete) Then
                If (FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari) Then
                    strSQL.AppendLine(" (CASE SH.TENSO_FL ")
                    ' The numbers are joined into the SQL text, giving "WHEN 1 THEN 2": a header
                    ' value of 1 is logged as 2, and 0 or any other value is logged as it stands.
                    strSQL.AppendLine("   WHEN " & 1 & " THEN " & 2 & " ")
                    strSQL.AppendLine("   ELSE SH.TENSO_FL ")
                    strSQL.AppendLine("  END) AS TENSO_FL, ")
                Else
                    strSQL.AppendLine(" SH.TENSO_FL, ")
                End If
            Else
                strSQL.AppendLine(" SH.TENSO_FL, ")
            End If
            strSQL.AppendLine(" SH.TOTAL_KIN, ")
            strSQL.AppendLine(" SH.LINE_CNT, ")
            ' The log kind goes into LOG_FL as its enum number inside quotes, for example '2' for
            ' an enum value of 2.
            strSQL.AppendLine(" '" & PI_LogKbn & "', ")
            strSQL.AppendLine(" 'C22', ")
            ' Program id and terminal name are stamped the same way as in the body updates, while
            ' TRK_YMD is copied from the header so the first registration time is kept.
            strSQL.AppendLine(" N'" & Com06_ForSql(FK01.gstrTanmatuName, False) & "', ")
            strSQL.AppendLine(" SH.TRK_YMD, ")
            ' MNT_YMD and CHG_YMD of the log row both take the caller's time, which also appears
            ' in the error messages below.
            strSQL.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            strSQL.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' For a Delete log, INPMAN is the current user from FK01.gstrInpMan; for other log
            ' kinds it is copied from the header row.
            If (PI_LogKbn = FKDef.genmLogKbn.Delete) Then
                strSQL.AppendLine(" '" & Com06_ForSql(FK01.gstrInpMan, False) & "', ")
            Else
                strSQL.AppendLine(" SH.INPMAN, ")
            End If
            ' CNTER is copied as it is, so the log row holds the header's counter value at the
            ' time of the copy.
            strSQL.AppendLine(" SH.CNTER ")
            strSQL.AppendLine("FROM ")
            ' The alias SH is used by every value in the SELECT list, so renaming it means
            ' changing all of them.
            strSQL.AppendLine(" D31_SIR_HD AS SH ")
            strSQL.AppendLine("WHERE ")
            ' Only the header row of this company and data number is copied; because no row count
            ' is read, a missing header is not reported by this method.
            strSQL.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" SH.KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            lngSts = m_Com01.RunSql(strSQL.ToString, 0)

            ' Besides the lock and general failure cases, a primary key status gets its own
            ' message naming the data number and the time.
            Select Case lngSts
                ' The message says a row with the same primary key is already registered; the data
                ' number and time shown point to the log row that could not be added.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                                "(仕入履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(仕入履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case 0
                    '正常
                Case Else
                    '異常
                    PO_ErrMsg = "仕入履歴データヘッダの追加に失敗しました。" & vbCrLf &
                                "(仕入履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

            ' Reached only when RunSql returned 0.
            Insert_DR31_SIR_HD_LOG = 0

        Catch ex As Exception
            ' Same frame-0 lookup as the other methods, so the message ends with this class and
            ' method name.
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod.Name
            Exit Function
        End Try

    End Function

#End Region

End Class
