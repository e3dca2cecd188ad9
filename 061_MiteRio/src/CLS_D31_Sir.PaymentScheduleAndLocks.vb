' Splits a purchase amount into one or two payment-schedule rows and replaces the stored schedule
' with them, optionally inside its own transaction on m_Com01. The file also has helpers that put
' an update lock on one header or master row and compare its CNTER counter with a value the caller
' read earlier, a lookup of the highest NYUUKA_NO and the row count in D23_HTU_NYUUKA, and an
' update that increments CNTER on D06_JYU_HD. Every function starts with -255, sets 0 only on
' success, and writes its reason into PO_ErrMsg. Callers branch on 0, -100 (counter changed) and
' -150 (row gone). With SQL Server, an UPDLOCK lasts only until the surrounding transaction ends,
' so callers need to open a transaction before locking and keep it open until they finish writing.
Option Strict Off
Option Explicit On

Imports LornefenCom.LornefenCom01
Imports FKCom.FKCom01

Partial Public Class CLS_D31_Sir

    'Proc*******************************************************************************
    'Name        : InsertKesaiYoteiDataToDB
    'Description : D31_KESAI_YOTEIデータをDBへ登録(USE:FKM31_Sir)
    'Create      : 11/04/06(Wed)
    '***********************************************************************************
    '''=====================================================================================================================
    ''' <summary>
    ''' D31_KESAI_YOTEIデータをDBへ登録
    ''' </summary>
    Public Function InsertKesaiYoteiDataToDB(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_SihskCd As String _
                                            , ByVal PI_SimeYmd As String _
                                            , ByVal PI_SirKin As Decimal _
                                            , ByVal PI_UtiKaikKin As Decimal _
                                            , ByVal PI_UtiMihaKin As Decimal _
                                            , ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu _
                                            , ByVal PI_MntYmd As String _
                                            , ByVal PI_CanCommit As Boolean _
                                            , ByRef PO_ErrMsg As String _
                                            , Optional ByVal PI_DataNo As Integer = 0 _
                                            ) As Integer
        ' The result stays -255 until the final assignment, so every Exit Function before that
        ' point reports failure to the caller.
        InsertKesaiYoteiDataToDB = -255

        Dim iRtn As Integer
        ' Collects at most two rows: first a split portion under KAISYU_SYU_FL_2, then the
        ' remainder under KAISYU_SYU_FL_1. They are inserted in this order.
        Dim YoyoteiInfo As New List(Of typKaisyuYotei)
        Dim YoteiRec As typKaisyuYotei = New typKaisyuYotei
        ' These three running totals start at the full input amounts. The split portion is
        ' subtracted from them, so the rows written always add up exactly to the inputs, whatever
        ' rounding the split used.
        Dim SirKin As Decimal
        Dim UtiKaikKin As Decimal
        Dim UtiMihaKin As Decimal

        Dim bBeginTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            YoyoteiInfo.Clear()

            '仕入額が０以外の場合、回収予定データセット(ヘッダのみ)
            If PI_SirKin <> 0 Then
                ' Every schedule date is calculated here, before any transaction starts or any row
                ' is deleted. A date failure therefore returns -255 without changing the database.
                SirKin = PI_SirKin
                UtiKaikKin = PI_UtiKaikKin
                UtiMihaKin = PI_UtiMihaKin

                YoteiRec.Initialize()

                YoteiRec.KAISYA_CD = PI_KaisyaCd
                YoteiRec.SIHSK_CD = PI_SihskCd
                YoteiRec.DATA_NO = PI_DataNo
                YoteiRec.SIME_YMD = Com06_DDto99(PI_SimeYmd)

                '按分方法フラグ
                Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                    ' Amount mode: only the part above KIJUN_KIN goes to the second collection
                    ' type. Example: SirKin 150000 and KIJUN_KIN 100000 give a 50000 row; the
                    ' 100000 remainder goes through the remainder step below. If SirKin is not
                    ' above KIJUN_KIN, no split row is made and the whole amount goes to the first
                    ' type.
                    Case genmHaibunHouFl.Over
                        '按分方法フラグが”額”の場合

                        If PI_SirKin > PI_KaisyuMstRec.KIJUN_KIN Then
                            'データセット
                            YoteiRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            YoteiRec.KAISYU_KIN = PI_SirKin - PI_KaisyuMstRec.KIJUN_KIN
                            ' The inner amounts are prorated by the split's share of the purchase.
                            ' Example: UtiKaikKin 15000 × 50000 / 150000 = 5000. The division is
                            ' safe because this block runs only when PI_SirKin is nonzero.
                            YoteiRec.UTI_KAIK_KIN = Com07_RoundDecimal((PI_UtiKaikKin * YoteiRec.KAISYU_KIN) / PI_SirKin, 0, Com07_RoundKbn.UpDown, False)
                            YoteiRec.UTI_MIHA_KIN = Com07_RoundDecimal((PI_UtiMihaKin * YoteiRec.KAISYU_KIN) / PI_SirKin, 0, Com07_RoundKbn.UpDown, False)

                            ' FK01_CalcYoteiYmd fills KAISYU_YMD from the close date using the
                            ' second month offset and day in the master record. Any nonzero return
                            ' counts as failure.
                            iRtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, YoteiRec.KAISYU_YMD)
                            If iRtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                            "(支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Function
                            End If

                            '回収予定日を年月表記に（YYYYMM⇒YYYYMMDD）
                            YoteiRec.KAISYU_YMD = Com06_DDto99(YoteiRec.KAISYU_YMD)

                            '配列に格納
                            YoyoteiInfo.Add(YoteiRec)

                            ' After this subtraction the running totals hold what is left for the
                            ' first collection type, for example 100000 and 10000 in the
                            ' amount-mode example.
                            SirKin -= YoteiRec.KAISYU_KIN
                            UtiKaikKin -= YoteiRec.UTI_KAIK_KIN
                            UtiMihaKin -= YoteiRec.UTI_MIHA_KIN
                        End If
                    ' Rate mode: HAIBUN_RITU is a percentage of the purchase. Example: SirKin
                    ' 100000 at 30 gives a 30000 split row, and UtiKaikKin 10000 gives 3000,
                    ' leaving 70000 and 7000. A rate of 0 or less makes no split row. A
                    ' HAIBUN_HOU_FL matching neither case also makes none.
                    Case genmHaibunHouFl.Ritu
                        '按分方法フラグが”率”の場合

                        If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                            'データセット
                            YoteiRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            ' Only the split portion is rounded. The remainder row takes whatever
                            ' is left, so rounding never makes the total drift.
                            YoteiRec.KAISYU_KIN = Com07_RoundDecimal((PI_SirKin * PI_KaisyuMstRec.HAIBUN_RITU) / 100, 0, Com07_RoundKbn.UpDown, False)
                            YoteiRec.UTI_KAIK_KIN = Com07_RoundDecimal((PI_UtiKaikKin * YoteiRec.KAISYU_KIN) / PI_SirKin, 0, Com07_RoundKbn.UpDown, False)
                            YoteiRec.UTI_MIHA_KIN = Com07_RoundDecimal((PI_UtiMihaKin * YoteiRec.KAISYU_KIN) / PI_SirKin, 0, Com07_RoundKbn.UpDown, False)

                            '回収予定日を作成
                            iRtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, YoteiRec.KAISYU_YMD)
                            If iRtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                            "(支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Function
                            End If

                            '回収予定日を年月表記に（YYYYMM⇒YYYYMMDD）
                            YoteiRec.KAISYU_YMD = Com06_DDto99(YoteiRec.KAISYU_YMD)

                            '配列に格納
                            YoyoteiInfo.Add(YoteiRec)

                            ' If the rate is 100, SirKin becomes 0 here and the remainder step
                            ' below adds no row, so the schedule has only the split row.
                            SirKin -= YoteiRec.KAISYU_KIN
                            UtiKaikKin -= YoteiRec.UTI_KAIK_KIN
                            UtiMihaKin -= YoteiRec.UTI_MIHA_KIN
                        End If
                End Select

                ' The remainder row is made only when something is left. With amount mode and
                ' KIJUN_KIN 0 the split takes the whole purchase, so no remainder row is added.
                If SirKin <> 0 Then
                    'データセット
                    YoteiRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1
                    ' The company, payee, data number and close date set before the Select Case
                    ' stay in YoteiRec. Only the type, amounts and date are overwritten for this
                    ' row.
                    YoteiRec.KAISYU_KIN = SirKin
                    YoteiRec.UTI_KAIK_KIN = UtiKaikKin
                    YoteiRec.UTI_MIHA_KIN = UtiMihaKin

                    '回収予定日を作成
                    iRtn = FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1, YoteiRec.KAISYU_YMD)
                    If iRtn <> 0 Then
                        PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                    "(支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                        Exit Function
                    End If

                    '回収予定日を年月表記に（YYYYMM⇒YYYYMMDD）
                    YoteiRec.KAISYU_YMD = Com06_DDto99(YoteiRec.KAISYU_YMD)

                    '配列に格納
                    YoyoteiInfo.Add(YoteiRec)
                End If
            End If

            'コミット要の場合、ローカルトランザクションスタート
            If PI_CanCommit = True Then
                ' A transaction is opened here only when PI_CanCommit is True. Otherwise the
                ' caller's transaction on m_Com01 covers the delete and inserts, and the caller
                ' must commit or roll back.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If

                ' This flag tells the Finally block that a transaction opened here is still open
                ' and must be rolled back.
                bBeginTrans = True
            End If

            'D31_KESAI_YOTEIデータ削除
            If PI_DataNo = 0 Then
                iRtn = Delete_R23_KESAI_YOTEI(PI_KaisyaCd, PI_SihskCd, PI_SimeYmd, PO_ErrMsg)
            Else
                iRtn = Delete_R23_KESAI_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If

            ' The delete has already set PO_ErrMsg, so the function only leaves here with -255.
            ' The Finally block rolls back if this call opened the transaction.
            If iRtn <> 0 Then
                Exit Function
            End If

            '仕入額が０以外の場合、データ作成
            If PI_SirKin <> 0 Then
                ' Rows are inserted in list order. The first failing insert stops the loop, and
                ' any rows already inserted are undone only by the rollback.
                For i As Integer = 0 To YoyoteiInfo.Count - 1
                    iRtn = Insert_R23_KESAI_YOTEI(YoyoteiInfo(i), PI_MntYmd, PO_ErrMsg)
                    If iRtn <> 0 Then
                        Exit Function
                    End If
                Next
            End If

            'コミット要の場合、コミット
            If PI_CanCommit = True Then
                ' The flag is cleared after the commit so the Finally block does not roll back
                ' work that is already committed.
                m_Com01.Commit()
                bBeginTrans = False
            End If

            InsertKesaiYoteiDataToDB = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' function and its class after the exception text. The other functions build their
            ' messages the same way.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            'コミット要の場合、トランザクションが生きていたら、とりあえずロールバックしておく
            If PI_CanCommit = True Then
                If bBeginTrans = True Then
                    m_Com01.RollBack()
                    bBeginTrans = False
                End If
            End If
        End Try

    End Function


    ''' <summary>
    ''' Locks the header row found by HDATA_NO and company. It returns 0 when the lock is held and
    ''' the counter matches, -100 when CNTER differs from PI_OldCnter, and -150 when no row is
    ''' found. Lock conflicts and other errors return -255. A PI_OldCnter of -1 skips the counter
    ''' check.
    ''' </summary>
    Private Function Lock_D21_HTU_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_HDataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1 _
                                     ) As Integer

        Dim iCnter As Integer
        Dim eDbErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Lock_D21_HTU_HD = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' The UPDLOCK hint keeps other sessions from taking update locks on this row until the
            ' current transaction ends.
            strSQL = strSQL & "SELECT CNTER FROM D21_HTU_HD WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HDATA_NO = " & PI_HDataNo & " AND "
            ' Single quotes in the company code are doubled so the value stays one string literal.
            ' The data number is an Integer and is concatenated directly.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet()
            eDbErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' A lock conflict keeps the default -255, so callers can tell it apart from other
            ' failures only by the message.
            If eDbErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため更新できません。" & vbCrLf & _
                            "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                Exit Function
            ElseIf eDbErr = Com01Def.Com01Err.Inv Then
                Lock_D21_HTU_HD = -150
                PO_ErrMsg = "対象の発注データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                Exit Function
            ElseIf eDbErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の発注データのロックに失敗しました。" & vbCrLf & _
                            "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                Exit Function
            End If

            ' Optimistic check: the caller passes the CNTER value it read earlier. Example: it
            ' read 5 and the row now holds 6, so another update happened in between and the result
            ' is -100.
            If PI_OldCnter <> -1 Then
                ' Rows(0) is read directly because the missing-row case has already returned
                ' above. Option Strict Off lets the field value be assigned to an Integer without
                ' an explicit conversion.
                iCnter = ds.Tables(0).Rows(0)("CNTER")
                If iCnter <> PI_OldCnter Then
                    Lock_D21_HTU_HD = -100
                    PO_ErrMsg = "対象の発注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Function
                End If
            End If

            Lock_D21_HTU_HD = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            ' Disposal has its own Try so an error during cleanup cannot replace the result
            ' already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Same lock-and-counter check as Lock_D21_HTU_HD, applied to the D06_JYU_HD row found by
    ''' JDATA_NO and company. It uses the same codes: 0, -100, -150 and -255.
    ''' </summary>
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_JDataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1 _
                                     ) As Integer

        Dim iCnter As Integer
        Dim eDbErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Lock_D06_JYU_HD = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet()
            eDbErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If eDbErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため更新できません。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            ElseIf eDbErr = Com01Def.Com01Err.Inv Then
                Lock_D06_JYU_HD = -150
                PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            ElseIf eDbErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If

            ' Update_D06_JYU_HD increments this same CNTER, so a caller holding the value from
            ' before that update gets -100 here.
            If PI_OldCnter <> -1 Then
                iCnter = ds.Tables(0).Rows(0)("CNTER")
                If iCnter <> PI_OldCnter Then
                    Lock_D06_JYU_HD = -100
                    PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function
                End If
            End If

            Lock_D06_JYU_HD = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Same pattern for the D11_URI_HD row found by DATA_NO and company. It is private, like the
    ''' other two header locks before it.
    ''' </summary>
    Private Function Lock_D11_URI_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1 _
                                     ) As Integer

        Dim iCnter As Integer
        Dim eDbErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Lock_D11_URI_HD = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet()
            eDbErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If eDbErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため更新できません。" & vbCrLf & _
                            "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            ElseIf eDbErr = Com01Def.Com01Err.Inv Then
                Lock_D11_URI_HD = -150
                PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            ElseIf eDbErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                            "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            ' The counter is compared only after the update lock is held, so no other session can
            ' take an update lock on this row between the check and the caller's later writes.
            If PI_OldCnter <> -1 Then
                iCnter = ds.Tables(0).Rows(0)("CNTER")
                If iCnter <> PI_OldCnter Then
                    Lock_D11_URI_HD = -100
                    PO_ErrMsg = "対象の売上データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If

            Lock_D11_URI_HD = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    '********************************************************************************
    'ロック関数(M42_SIRSK)
    '********************************************************************************
    Public Function Lock_M42_SIRSK(ByVal PI_KaisyaCd As String, _
                                   ByVal PI_SirskCd As String, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_OldCnter As Integer = -1 _
                                   ) As Integer
        ' Locks the M42_SIRSK row found by the string key SIRSK_CD and company. It returns the
        ' same 0, -100, -150 and -255 codes as the header locks.
        Dim iCnter As Integer
        Dim eDbErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Lock_M42_SIRSK = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            ' Both keys are strings here, so single quotes are doubled in each of them.
            strSQL = strSQL & " SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet()
            eDbErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If eDbErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため更新できません。" & vbCrLf & _
                            "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                Exit Function
            ElseIf eDbErr = Com01Def.Com01Err.Inv Then
                Lock_M42_SIRSK = -150
                PO_ErrMsg = "対象の仕入先マスタは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                Exit Function
            ElseIf eDbErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の仕入先マスタのロックに失敗しました。" & vbCrLf & _
                            "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                Exit Function
            End If

            ' The counter check runs only when a value other than the default -1 is passed.
            If PI_OldCnter <> -1 Then
                iCnter = ds.Tables(0).Rows(0)("CNTER")
                If iCnter <> PI_OldCnter Then
                    Lock_M42_SIRSK = -100
                    PO_ErrMsg = "対象の仕入先マスタに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Function
                End If
            End If

            Lock_M42_SIRSK = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    '********************************************************************************
    'ロック関数(D31_SIR_HD)
    '********************************************************************************
    Public Function Lock_D31_SIR_HD(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer
        ' Same lock-and-counter check for the D31_SIR_HD row found by DATA_NO and company. It is
        ' public, so callers outside this class part can use it.
        Dim iCnter As Integer
        Dim eDbErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Lock_D31_SIR_HD = -255
        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT CNTER FROM D31_SIR_HD WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet()
            eDbErr = m_Com01.ExecuteAdapter(strSQL, ds, "")
            If eDbErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため更新できません。" & vbCrLf & _
                            "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            ElseIf eDbErr = Com01Def.Com01Err.Inv Then
                Lock_D31_SIR_HD = -150
                PO_ErrMsg = "対象の仕入データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            ElseIf eDbErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "対象の仕入データのロックに失敗しました。" & vbCrLf & _
                            "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            End If

            ' A mismatch returns -100 while the update lock is still held. The caller's
            ' transaction decides when the lock is released.
            If PI_OldCnter <> -1 Then
                iCnter = ds.Tables(0).Rows(0)("CNTER")
                If iCnter <> PI_OldCnter Then
                    Lock_D31_SIR_HD = -100
                    PO_ErrMsg = "対象の仕入データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                End If
            End If

            Lock_D31_SIR_HD = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    '********************************************************************************
    '発注入荷履歴最大入荷No＆件数取得関数
    '********************************************************************************
    Private Function GetNyuukaNoMax(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_HDataNo As Integer, _
                                    ByVal PI_HMeiSeq As Integer, _
                                    ByRef PO_NyuukaNoMax As Integer, _
                                    ByRef PO_NyuukaCnt As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Reports the highest NYUUKA_NO and the number of D23_HTU_NYUUKA rows for one order header
        ' and detail sequence. Both outputs are reset to 0 at the start, so they are 0 whenever
        ' the function fails or finds nothing.
        Dim eDbErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        GetNyuukaNoMax = -255
        Try
            PO_NyuukaNoMax = 0
            PO_NyuukaCnt = 0
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT "
            ' The query uses only aggregates, so it returns exactly one row. ISNULL turns the MAX
            ' of no rows into 0, and COUNT already gives 0 for no rows.
            strSQL = strSQL & " ISNULL(MAX(HNR.NYUUKA_NO), 0) AS NYUUKA_NO_MAX, "
            strSQL = strSQL & " ISNULL(COUNT(HNR.NYUUKA_NO), 0) AS NYUUKA_CNT "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D23_HTU_NYUUKA AS HNR "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HNR.HDATA_NO = " & PI_HDataNo & " AND"
            strSQL = strSQL & " HNR.HMEI_SEQ = " & PI_HMeiSeq & " AND"
            strSQL = strSQL & " HNR.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet()
            ' This query goes through gcnnMain, not the m_Com01 object that every other function
            ' here uses.
            eDbErr = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If eDbErr <> Com01Def.Com01Err.Ok Then
                ' Com01Err.Inv counts as success here. The function returns 0 with both outputs
                ' still 0, and every other error returns -255.
                If eDbErr = Com01Def.Com01Err.Inv Then
                    GetNyuukaNoMax = 0
                    Exit Function
                End If

                PO_ErrMsg = "発注入荷履歴の読み込みに失敗しました。"
                Exit Function
            End If

            ' The NYUUKA_NO_MAX and NYUUKA_CNT values in the single aggregate row are assigned to
            ' Integer outputs through Option Strict Off conversion.
            With ds.Tables(0).Rows(0)
                PO_NyuukaNoMax = .Item("NYUUKA_NO_MAX")
                PO_NyuukaCnt = .Item("NYUUKA_CNT")
            End With

            GetNyuukaNoMax = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    ''21_08_12 受注情報Update関数追加 Start
    '********************************************************************************
    'UPDATE関数(受注データヘッダ)
    '********************************************************************************
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_JDataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Increments CNTER on one D06_JYU_HD row so that callers holding the earlier value fail
        ' the counter check in Lock_D06_JYU_HD with -100. It opens no transaction of its own and
        ' uses the caller's transaction on m_Com01.
        Update_D06_JYU_HD = -255

        Dim eDbErr As Com01Def.Com01Err
        Dim iUpdCnt As Integer
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "UPDATE D06_JYU_HD SET "
            ' The increment is done in SQL (CNTER + 1), so no read is needed before the write.
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " JDATA_NO = " & PI_JDataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            eDbErr = m_Com01.RunSql(strSQL, iUpdCnt)
            If eDbErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            ElseIf eDbErr <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If

            ' RunSql can report success when no row matches. Zero affected rows means the header
            ' does not exist, and this returns -255 with its own message.
            If iUpdCnt = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If

            Update_D06_JYU_HD = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        End Try
    End Function
    ''21_08_12 受注情報Update関数追加 End

End Class
