' Builds and runs the insert, update and physical delete statements for the D31_SIR_HD purchase
' header table. Each statement is SQL text assembled in a StringBuilder: string values are passed
' through Com06.Com06_ForSql and quoted, and numeric values are spliced in directly. Insert and
' update derive TOTAL_KIN and LINE_CNT from the header's body lines in Bd with the same loop,
' which skips lines marked for deletion. Each method hands its statement to m_Com01.RunSql, maps
' the returned Com01Err to a message in PO_ErrMsg, and returns 0 on success or -255 on any failure
' or exception. Rows are keyed by DATA_NO together with KAISYA_CD; the insert starts CNTER at 0
' and each update adds one to it.
Imports System.Text
Partial Public Class CLS_D31_Sir
    ''' <summary>
    ''' 仕入データヘッダ情報の追加を行う
    ''' </summary>
    ''' <param name="PI_HdStruct">追加データ</param>
    ''' <param name="PI_MntYmd">追加日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:異常終了</returns>
    Public Function Insert_D31_SIR_HD(ByRef PI_HdStruct As CLS_D31_Sir.gtypSirHd,
                                      PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Starts at the failure code so that every GoTo ErrorExit, and any exception, returns
        ' -255; only a clean pass through the Select sets it to 0.
        Dim mintRtn As Integer = -255
        Dim meErr As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Try
            PO_ErrMsg = ""
            sbSQL.Length = 0
            ' The column list and the VALUES list below must stay in the same order and count,
            ' because the statement relies on position to pair each column with its value.
            sbSQL.AppendLine("INSERT INTO D31_SIR_HD (")
            sbSQL.AppendLine(" KAISYA_CD, ")
            sbSQL.AppendLine(" DATA_NO, ")
            sbSQL.AppendLine(" SETL_YMD, ")
            sbSQL.AppendLine(" MON_SIMYMD, ")
            sbSQL.AppendLine(" DEN_YMD, ")
            sbSQL.AppendLine(" HAIT_YMD, ")
            sbSQL.AppendLine(" DEN_NO, ")
            sbSQL.AppendLine(" SIHSK_CD, ")
            sbSQL.AppendLine(" SIRSK_CD, ")
            sbSQL.AppendLine(" SIRSK_NM1, ")
            sbSQL.AppendLine(" SIRSK_NM2, ")
            sbSQL.AppendLine(" GOTANTOU, ")
            sbSQL.AppendLine(" GENKAKE_FL, ")
            sbSQL.AppendLine(" TAX_PROC_FL, ")
            sbSQL.AppendLine(" HDATA_NO, ")
            sbSQL.AppendLine(" HTU_NO, ")
            sbSQL.AppendLine(" TAN_CD, ")
            sbSQL.AppendLine(" BUKA_CD, ")
            sbSQL.AppendLine(" JIGYOU_CD, ")
            sbSQL.AppendLine(" TOKSK_CD, ")
            sbSQL.AppendLine(" GENBA_CD, ")
            sbSQL.AppendLine(" POST_NO, ")
            sbSQL.AppendLine(" ADR1, ")
            sbSQL.AppendLine(" ADR2, ")
            sbSQL.AppendLine(" TELNO, ")
            sbSQL.AppendLine(" SIME_YMD, ")
            sbSQL.AppendLine(" KEIJO_FL, ")
            sbSQL.AppendLine(" TEKI_CD, ")
            sbSQL.AppendLine(" TEKI_NM, ")
            sbSQL.AppendLine(" MEMO, ")
            sbSQL.AppendLine(" FILE_PATH, ")
            sbSQL.AppendLine(" SIME_SAKUSEI_FL, ")
            sbSQL.AppendLine(" CHECK_FL, ")
            sbSQL.AppendLine(" DEN_FL, ")
            sbSQL.AppendLine(" TENSO_FL, ")
            sbSQL.AppendLine(" TOTAL_KIN, ")
            sbSQL.AppendLine(" LINE_CNT, ")
            sbSQL.AppendLine(" MNT_PG_ID, ")
            sbSQL.AppendLine(" MNT_PC_NM, ")
            sbSQL.AppendLine(" TRK_YMD, ")
            sbSQL.AppendLine(" MNT_YMD, ")
            sbSQL.AppendLine(" CHG_YMD, ")
            sbSQL.AppendLine(" INPMAN, ")
            sbSQL.AppendLine(" CNTER ")
            sbSQL.AppendLine(") VALUES (")
            ' Text values are wrapped in single quotes after Com06_ForSql; columns taking N'...'
            ' literals are sent as Unicode strings, while the others use plain literals.
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "', ")
            ' Numeric members such as DATA_NO and DEN_NO, and the flag members, are concatenated
            ' without quotes, so their string form goes straight into the SQL.
            sbSQL.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ")
            sbSQL.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SIHSK_CD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            sbSQL.AppendLine(" " & PI_HdStruct.GENKAKE_FL & ", ")
            sbSQL.AppendLine(" " & PI_HdStruct.TAX_PROC_FL & ", ")
            sbSQL.AppendLine(" " & PI_HdStruct.HDATA_NO & ", ")
            ' HTU_NO is trimmed and then right-aligned to 9 characters with leading spaces, e.g. "
            ' 123 " becomes six spaces followed by "123"; a value already longer than 9 is kept as
            ' is. If HTU_NO is Nothing, Trim throws and the Catch block reports it.
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.GENBA_CD, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SIME_YMD, False) & "', ")
            sbSQL.AppendLine(" " & PI_HdStruct.KEIJO_FL & ", ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            sbSQL.AppendLine(" " & PI_HdStruct.SIME_SAKUSEI_FL & ", ")
            sbSQL.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            sbSQL.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")
            sbSQL.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ")
            ' TOTAL_KIN and LINE_CNT are not taken from the header structure; they are recomputed
            ' here from the body lines every time the header is written.
            Dim intPaperCnt As Integer = 0
            Dim decTotal As Decimal = 0
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Lines whose update instruction is Del are left out of both the total and the
                ' line count.
                If PI_HdStruct.Bd(i).KousinSiji <> CLS_D31_Sir.enmKouSiji.Del Then
                    ' DelChk must also be False, so a line the user has ticked for deletion is
                    ' ignored even when its update instruction is not Del.
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        decTotal += PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI
                        ' Each body line adds its own tax-excluded amount and lump-sum tax plus
                        ' those of its KihonLine, e.g. ZEIOFF 1000 + IKKATUZEI 100 + KihonLine 500
                        ' + 50 gives 1650 for that line.
                        decTotal += PI_HdStruct.Bd(i).KihonLine.ZEIOFF + PI_HdStruct.Bd(i).KihonLine.IKKATUZEI
                    End If
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        ' Lines with DENKU_CD "995" or "997" are counted whatever their LINE_NO;
                        ' any other line counts only when its LINE_NO is below
                        ' gunyTAX_LAST_LINE_NO. Example: a "995" line, a line below that limit,
                        ' and a line at or above it give a count of 2.
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" Or PI_HdStruct.Bd(i).DENKU_CD = "997" Then
                            intPaperCnt += 1
                        ElseIf PI_HdStruct.Bd(i).LINE_NO < gunyTAX_LAST_LINE_NO Then
                            intPaperCnt += 1
                        End If
                    End If
                End If
            Next
            ' The decimal total and the integer count are appended in their default string form,
            ' unquoted, as the TOTAL_KIN and LINE_CNT values.
            sbSQL.AppendLine(" " & decTotal & ", ")
            sbSQL.AppendLine(" " & intPaperCnt & ", ")
            ' MNT_PG_ID is written as the fixed id 'C22' and MNT_PC_NM as the global
            ' gstrTanmatuName, so callers cannot set these two columns.
            sbSQL.AppendLine(" 'C22', ")
            sbSQL.AppendLine(" N'" & Com06.Com06_ForSql(gstrTanmatuName, False) & "', ")
            ' The same PI_MntYmd fills TRK_YMD, MNT_YMD and CHG_YMD on insert; update later
            ' rewrites only MNT_YMD and CHG_YMD, so TRK_YMD keeps the insert date.
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            sbSQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' CNTER starts at 0 on insert; Update_D31_SIR_HD adds one to it on each successful
            ' update.
            sbSQL.AppendLine(" " & 0 & " ")
            sbSQL.AppendLine(") ")

            ' The affected-row count is not needed for an insert, so a literal 0 is passed in its
            ' place.
            meErr = m_Com01.RunSql(sbSQL.ToString, 0)
            ' A duplicate DATA_NO/KAISYA_CD key and a lock are reported with their own messages;
            ' any other non-success result gets the generic failure message.
            Select Case meErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    ' Jumping to ErrorExit skips the mintRtn = 0 assignment, so the method returns
                    ' -255 with PO_ErrMsg set.
                    GoTo ErrorExit
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    GoTo ErrorExit
                Case Com01Def.Com01Err.Success
                ' Success has no statements, so control falls out of the Select and on to the
                ' return value of 0.
                Case Else
                    PO_ErrMsg = "仕入データヘッダの追加に失敗しました。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    GoTo ErrorExit
            End Select

            '戻り値へセット
            mintRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message adds this method's
            ' type and name after the exception text. The return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)        '呼び出し元メソッドの情報を取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

ErrorExit:

        ' Callers should test the return value for 0 and show PO_ErrMsg otherwise; PO_ErrMsg is
        ' cleared to "" at the start of each call.
        Return mintRtn

    End Function

    ''' <summary>
    ''' 仕入データヘッダ情報の更新を行う
    ''' </summary>
    ''' <param name="PI_HdStruct">更新データ</param>
    ''' <param name="PI_MntYmd">更新日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:異常終了</returns>
    Public Function Update_D31_SIR_HD(ByRef PI_HdStruct As CLS_D31_Sir.gtypSirHd,
                                      PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Same contract as the insert: -255 unless the statement runs with Success and at least
        ' one row is affected.
        Dim mintRtn As Integer = -255
        Dim meErr As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Try
            PO_ErrMsg = ""
            sbSQL.Length = 0
            ' Every data column is overwritten from the structure, but TRK_YMD and the key columns
            ' are not in the SET list, so the original creation date and key remain.
            sbSQL.AppendLine("UPDATE D31_SIR_HD SET ")
            sbSQL.AppendLine(" SETL_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            sbSQL.AppendLine(" MON_SIMYMD = '" & Com06.Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ")
            sbSQL.AppendLine(" DEN_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            sbSQL.AppendLine(" HAIT_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ")
            ' As in the insert, numeric and flag members go in unquoted and text members are
            ' quoted after Com06_ForSql.
            sbSQL.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            sbSQL.AppendLine(" SIHSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SIHSK_CD, False) & "', ")
            sbSQL.AppendLine(" SIRSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            sbSQL.AppendLine(" SIRSK_NM1 = N'" & Com06.Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            sbSQL.AppendLine(" SIRSK_NM2 = N'" & Com06.Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            sbSQL.AppendLine(" GOTANTOU = N'" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            sbSQL.AppendLine(" GENKAKE_FL = " & PI_HdStruct.GENKAKE_FL & ", ")
            sbSQL.AppendLine(" TAX_PROC_FL = " & PI_HdStruct.TAX_PROC_FL & ", ")
            sbSQL.AppendLine(" HDATA_NO = " & PI_HdStruct.HDATA_NO & ", ")
            ' Padded to 9 characters exactly as in the insert, so a row written by either method
            ' stores HTU_NO in the same form.
            sbSQL.AppendLine(" HTU_NO = '" & Com06.Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            sbSQL.AppendLine(" TAN_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            sbSQL.AppendLine(" BUKA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            sbSQL.AppendLine(" JIGYOU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            sbSQL.AppendLine(" TOKSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ")
            sbSQL.AppendLine(" GENBA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.GENBA_CD, False) & "', ")
            sbSQL.AppendLine(" POST_NO = N'" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            sbSQL.AppendLine(" ADR1 = N'" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            sbSQL.AppendLine(" ADR2 = N'" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            sbSQL.AppendLine(" TELNO = N'" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            sbSQL.AppendLine(" SIME_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SIME_YMD, False) & "', ")
            sbSQL.AppendLine(" KEIJO_FL = " & PI_HdStruct.KEIJO_FL & ", ")
            sbSQL.AppendLine(" TEKI_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            sbSQL.AppendLine(" TEKI_NM = N'" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM, False) & "', ")
            sbSQL.AppendLine(" MEMO = N'" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            sbSQL.AppendLine(" FILE_PATH = N'" & Com06.Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            sbSQL.AppendLine(" SIME_SAKUSEI_FL = " & PI_HdStruct.SIME_SAKUSEI_FL & ", ")
            sbSQL.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            sbSQL.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ")
            sbSQL.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ")
            ' This recomputation must match the insert loop so TOTAL_KIN and LINE_CNT mean the
            ' same thing whether the row was created or updated.
            Dim intPaperCnt As Integer = 0
            Dim decTotal As Decimal = 0
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji <> CLS_D31_Sir.enmKouSiji.Del Then
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        decTotal += PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI
                        decTotal += PI_HdStruct.Bd(i).KihonLine.ZEIOFF + PI_HdStruct.Bd(i).KihonLine.IKKATUZEI
                    End If
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" Or PI_HdStruct.Bd(i).DENKU_CD = "997" Then
                            intPaperCnt += 1
                        ElseIf PI_HdStruct.Bd(i).LINE_NO < gunyTAX_LAST_LINE_NO Then
                            intPaperCnt += 1
                        End If
                    End If
                End If
            Next
            ' The stored total and count are replaced with values derived from the current Bd
            ' list, not adjusted from the old row.
            sbSQL.AppendLine(" TOTAL_KIN = " & decTotal & ", ")
            sbSQL.AppendLine(" LINE_CNT = " & intPaperCnt & ", ")
            sbSQL.AppendLine(" MNT_PG_ID = 'C22', ")
            sbSQL.AppendLine(" MNT_PC_NM = N'" & Com06.Com06_ForSql(gstrTanmatuName, False) & "', ")
            sbSQL.AppendLine(" MNT_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            sbSQL.AppendLine(" CHG_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ")
            sbSQL.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' CNTER is incremented on the server side, so each successful update raises it by one
            ' from whatever the row held.
            sbSQL.AppendLine(" CNTER = (CNTER + 1) ")
            ' The row is identified by DATA_NO and KAISYA_CD together; a matching DATA_NO under
            ' another company code is not touched.
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")

            Dim intRtn As Integer
            ' intRtn receives the number of rows the statement changed, which is checked below to
            ' detect a missing row.
            meErr = m_Com01.RunSql(sbSQL.ToString, intRtn)
            Select Case meErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    GoTo ErrorExit
                Case Com01Def.Com01Err.Success
                    ' A Success result with zero rows means no header matched DATA_NO and
                    ' KAISYA_CD, and this is treated as a failure returning -255.
                    If intRtn = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        GoTo ErrorExit
                    End If
                ' The update has no separate key-violation case, so every result other than lock
                ' and success gets the generic message.
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    GoTo ErrorExit
            End Select

            '戻り値へセット
            mintRtn = 0
        Catch ex As Exception
            ' Same exception reporting as the insert: exception text followed by this method's
            ' type and name, with -255 returned.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)        '呼び出し元メソッドの情報を取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

ErrorExit:

        Return mintRtn

    End Function

    ''' <summary>
    ''' 仕入データヘッダ情報の物理削除を行う
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:異常終了</returns>
    Public Function Delete_D31_SIR_HD(PI_KaisyaCd As String,
                                      PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 whenever the delete runs with Success, including when no row matched, because
        ' the affected-row count is not checked here.
        Dim mintRtn As Integer = -255
        Dim meErr As Com01Def.Com01Err
        Dim sbSQL As New StringBuilder
        Try
            PO_ErrMsg = ""
            '削除SQL文作成
            sbSQL.Length = 0
            ' A physical delete of the header row only; this method issues no statement for body
            ' rows.
            sbSQL.AppendLine("DELETE FROM D31_SIR_HD ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sbSQL.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' ")

            'SQL実行
            Dim intRtn As Integer
            ' intRtn is filled by RunSql but not read afterwards, so deleting a header that does
            ' not exist still counts as success.
            meErr = m_Com01.RunSql(sbSQL.ToString, intRtn)
            Select Case meErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    GoTo ErrorExit
                ' Empty Success branch: control falls out of the Select to the mintRtn = 0
                ' assignment.
                Case Com01Def.Com01Err.Success
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & vbCrLf &
                        "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    GoTo ErrorExit
            End Select

            '戻り値へセット
            mintRtn = 0
        Catch ex As Exception
            ' Exception text plus this method's type and name go into PO_ErrMsg, and the method
            ' returns -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)        '呼び出し元メソッドの情報を取得
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

' Reached both after the Select finishes and from each GoTo. At this point mintRtn holds 0 only if
' the Success path completed.
ErrorExit:

        Return mintRtn

    End Function

End Class
