' Loads and updates operational-setting rows in C15_UNYO and pushes the side effects of changed
' settings into the program (C12_PROGRAM), item (C11_KOUMOKU), single-item (M57_TANPIN),
' warehouse-item (R31_SOUKO_HIN) and slip-type (C06_DENKU) tables. GetUnyoInfo fills m_unyoData
' with the current company's rows. KousinUnyoDB opens one transaction on FK01.gcnnMain. It updates
' the given keys and the queued entries in m_nykAddDenkuList, then calls the Update_* helpers for
' keys that affect other tables, and commits only if every step succeeds. The helpers take UPDLOCK
' and then update on the same connection, so they run inside that transaction. Most methods return
' 0 on success and -255 otherwise, with the reason in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors
Module MDL_C15_001

    ''' <summary>
    ''' Pending slip-type changes that KousinUnyoDB writes to C06_DENKU, one UPDATE per entry.
    ''' Nothing in this module fills or clears the list. A non-empty list by itself is enough to
    ''' make KousinUnyoDB open a transaction, even when both key lists are empty.
    ''' </summary>
    Public m_nykAddDenkuList As New List(Of typAddNykDenku)
    ''' <summary>
    ''' One pending C06_DENKU change: DENKU_CD and the current company select the row, and SiyoKbn
    ''' and DENKU_RM are the values written to SIYO_KBN and DENKU_RM.
    ''' </summary>
    Public Structure typAddNykDenku
        Public DENKU_CD As String
        Public SiyoKbn As Integer
        Public DENKU_RM As String
        Public Sub New(ByVal PI_denkuCd As String, ByVal PI_SiyoKbn As Integer, ByVal PI_denkuRm As String)
            DENKU_CD = PI_denkuCd
            SiyoKbn = PI_SiyoKbn
            Me.DENKU_RM = PI_denkuRm
        End Sub
    End Structure

    ''' <summary>
    ''' 全体処理関連の運用設定マスタレコードを取得する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージ</param>
    ''' <param name="PI_Lock">レコードを排他するかどうかのフラグ</param>
    ''' <returns>0   :正常終了(データなしを含む)
    '''         :-255  :異常終了</returns>
    ''' <remarks></remarks>
    Public Function GetUnyoInfo(ByRef PO_ErrMsg As String, Optional ByVal PI_Lock As Boolean = False) As Integer
        Dim strSQL As String
        Dim sqlRtn As Com01Def.Com01Err
        Dim nRtnVal As Integer = -255
        Try
            '戻り値初期化
            PO_ErrMsg = ""
            ' Only rows whose PG_ID and TAN_CD are both empty strings are read, limited to the
            ' company in FK01.gstrKaiCd.
            strSQL = "SELECT PG_ID, TAN_CD, UNYO_KEY, KEY_NM, CAPTION, UNYO_VAL, HENKO_OK, HYOJI_OK" & _
                ", BIKOU_1, BIKOU_2, BIKOU_3 FROM C15_UNYO WHERE "

            strSQL &= " PG_ID = '' AND "
            strSQL &= " TAN_CD = '' AND "
            strSQL &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' The previous DataSet is disposed before being replaced. m_unyoData is a fresh
            ' DataSet after every call, even when the query then fails.
            If Not m_unyoData Is Nothing Then
                m_unyoData.Dispose()
                m_unyoData = Nothing
            End If
            m_unyoData = New DataSet()
            sqlRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, m_unyoData, "")

            ' Any result other than Ok or Inv is a failure and leaves the return value at -255.
            If sqlRtn <> Com01Def.Com01Err.Ok And sqlRtn <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "運用設定マスタからの取得に失敗しました"
                Exit Try
            ElseIf sqlRtn = Com01Def.Com01Err.Inv Then
                ' An Inv result still falls through to the success path. The caller gets 0
                ' together with a non-empty PO_ErrMsg, so an empty message cannot be the only test
                ' for success.
                PO_ErrMsg = "運用設定マスタにデータがありませんでした"
            End If

            nRtnVal = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method, so the message ends with the
            ' declaring type and this method's name. The same pattern is used in every catch block
            ' below.
            Dim st As System.Diagnostics.StackFrame =
            New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        End Try
        Return nRtnVal
    End Function

    ''' <summary>
    ''' 運用設定のデータベースの更新処理を行う
    ''' </summary>
    ''' <param name="PI_Key">更新する運用設定キーのリスト
    '''         （共通・個別対象のみ。nullであってはならない）</param>
    ''' <param name="PI_ValNew">更新する運用設定値のニューリスト
    '''         （共通・個別対象のみ。nullであってはならない）</param>
    ''' <param name="PI_Key_zensya">更新する運用設定キーのリスト
    '''         （全社対象のみ。nullであってはならない）</param>
    ''' <param name="PI_ValNew_zensya">更新する運用設定値のニューリスト
    '''         （全社対象のみ。nullであってはならない）</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージ</param>
    ''' <returns>0   :正常終了
    '''         :-255  :異常終了</returns>
    ''' <remarks></remarks>
    Public Function KousinUnyoDB(ByRef PI_Key As List(Of String), ByRef PI_ValNew As List(Of String), ByRef PI_Key_zensya As List(Of String), ByRef PI_ValNew_zensya As List(Of String), ByRef PO_ErrMsg As String) As Integer
        ' Records whether a transaction is open, so that Finally knows it must roll back.
        Dim blnTransStart As Boolean
        Dim strSql As String
        Dim lngAffRecCnt As Integer     'SQL実行結果
        Dim rec As DataSet = Nothing
        ' Stays -255 until the commit succeeds. Every Exit Try before that point therefore leads
        ' to a rollback in Finally.
        Dim nRtnVal As Integer = -255

        Try

            PO_ErrMsg = ""

            '引数がnullであってはならない
            If PI_Key Is Nothing Then
                ' The list parameters are ByRef but are never reassigned. They are only checked
                ' and read.
                PO_ErrMsg = "運用設定キーのリストがNothingです"
                Exit Try
            End If
            If PI_ValNew Is Nothing Then
                PO_ErrMsg = "変更後の運用設定値のリストがNothingです"
                Exit Try
            End If
            If PI_Key.Count <> PI_ValNew.Count Then
                ' Keys and values are paired by index. For example, 3 keys with 2 values fails
                ' here, before any database work.
                PO_ErrMsg = "運用設定キーと変更後の運用設定値の数が一致しません"
                Exit Try
            End If
            If PI_Key_zensya Is Nothing Then
                PO_ErrMsg = "運用設定キーのリストがNothingです（全社更新分）"
                Exit Try
            End If
            If PI_ValNew_zensya Is Nothing Then
                PO_ErrMsg = "変更後の運用設定値のリストがNothingです（全社更新分）"
                Exit Try
            End If
            If PI_Key_zensya.Count <> PI_ValNew_zensya.Count Then
                PO_ErrMsg = "運用設定キーと変更後の運用設定値の数が一致しません（全社更新分）"
                Exit Try
            End If


            ' The early return happens before BeginTrans, so no transaction is opened or rolled
            ' back. A queued slip-type change alone is enough to continue.
            If PI_Key.Count = 0 AndAlso PI_Key_zensya.Count = 0 AndAlso m_nykAddDenkuList.Count = 0 Then
                '更新するキーが１つもない場合は正常終了とする
                nRtnVal = 0
                Exit Try
            End If

            'データベース更新処理
            If FK01.gcnnMain.BeginTrans <> Com01Def.Com01Err.Ok Then
                ' All later statements, including those issued by the Update_* helpers, run on
                ' this same connection and therefore inside this transaction.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTransStart = True

            ' Takes update locks on every C15_UNYO row with empty PG_ID and TAN_CD, for all
            ' companies, because there is no KAISYA_CD filter. The locks are held until commit or
            ' rollback, so another transaction taking the same lock waits.
            strSql = "SELECT CNTER FROM C15_UNYO WITH (UPDLOCK) "
            strSql += "WHERE"
            strSql += " PG_ID = '' "
            strSql += " AND TAN_CD = '' "

            rec = New DataSet()
            ' Only a negative result counts as a failure here, so finding no rows does not stop
            ' the update.
            If FK01.gcnnMain.ExecuteAdapter(strSql, rec, "") < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            ' The DataSet is not needed once the SELECT has run, because the lock belongs to the
            ' transaction and not to the DataSet.
            rec.Dispose()
            rec = Nothing

            '共通・個別対象の運用設定の更新
            For i = 0 To PI_Key.Count - 1 Step 1
                strSql = "UPDATE C15_UNYO SET "
                ' Single quotes in the value are doubled, and the N prefix keeps the value as a
                ' Unicode literal.
                strSql &= " UNYO_VAL = N'" & Replace(PI_ValNew(i), "'", "''") & "', "
                strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
                strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
                strSql &= " CNTER = CNTER+1 "
                strSql &= "WHERE "
                strSql &= " UNYO_KEY = '" & PI_Key(i) & "' AND "
                strSql &= " PG_ID = '' AND "
                strSql &= " TAN_CD = '' AND "
                strSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
                ' Exactly one row must change. A key missing for this company, or present twice,
                ' fails the whole transaction. Both operands of And are evaluated, so the row
                ' count is always tested.
                If Not (FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) = Com01Def.Com01Err.Ok And lngAffRecCnt = 1) Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました"
                    Exit Try
                End If
            Next


            '入金追加伝区の更新
            For i = 0 To m_nykAddDenkuList.Count - 1 Step 1
                strSql = "UPDATE C06_DENKU SET "
                ' SiyoKbn on the next line is written unquoted as a number, while DENKU_RM is
                ' quoted with its single quotes doubled.
                strSql &= " DENKU_RM = '" & Replace(m_nykAddDenkuList(i).DENKU_RM, "'", "''") & "', "
                strSql &= " SIYO_KBN = " & m_nykAddDenkuList(i).SiyoKbn & ", "
                strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
                strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
                strSql &= " CNTER = CNTER+1 "
                strSql &= "WHERE "
                strSql &= " DENKU_CD = '" & m_nykAddDenkuList(i).DENKU_CD & "' AND "
                strSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
                ' As with the settings, exactly one C06_DENKU row per code and company must
                ' change. The message names the failing code.
                If Not (FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) = Com01Def.Com01Err.Ok And lngAffRecCnt = 1) Then
                    PO_ErrMsg = "入金伝区の更新に失敗しました。（伝区コード＝" & m_nykAddDenkuList(i).DENKU_CD & "）"
                    Exit Try
                End If
            Next

            '全社対象の運用設定の更新
            For i = 0 To PI_Key_zensya.Count - 1 Step 1
                strSql = "UPDATE C15_UNYO SET "
                strSql &= " UNYO_VAL = N'" & Replace(PI_ValNew_zensya(i), "'", "''") & "', "
                strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
                strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
                strSql &= " CNTER = CNTER+1 "
                strSql &= "WHERE "
                strSql &= " UNYO_KEY = '" & PI_Key_zensya(i) & "' AND "
                strSql &= " PG_ID = '' AND "
                strSql &= " TAN_CD = '' "
                ' The test here is "more than zero rows", not "exactly one". A key held by 4
                ' companies changes 4 rows and passes; a key held by none fails.
                If Not (FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) = Com01Def.Com01Err.Ok And lngAffRecCnt > 0) Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました（全社更新分）"
                    Exit Try
                End If
            Next

            '更新系の処理
            For i = 0 To PI_Key.Count - 1 Step 1

                Select Case PI_Key(i)
                    Case "TOKHIN_TANKA_KBN"
                        ' CInt makes a non-numeric value throw; the exception is caught and
                        ' everything is rolled back. "01" counts as 1 here, while the USE_* cases
                        ' below compare the exact string "1". M56 is set to 0 in both branches.
                        If CInt(PI_ValNew(i)) = 1 Then
                            ' Passing the company code limits the C12_PROGRAM update to this
                            ' company's rows.
                            If Update_C12_PROGRAM(FK01.gstrKaiCd, "M54", 1, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            If Update_C12_PROGRAM(FK01.gstrKaiCd, "M56", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        Else
                            If Update_C12_PROGRAM(FK01.gstrKaiCd, "M54", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            If Update_C12_PROGRAM(FK01.gstrKaiCd, "M56", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If

                    Case "SIRHIN_TANKA_KBN"
                        If CInt(PI_ValNew(i)) = 1 Then
                            If Update_C12_PROGRAM(FK01.gstrKaiCd, "M55", 1, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        Else
                            If Update_C12_PROGRAM(FK01.gstrKaiCd, "M55", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If

                    ' Exact string comparison: "1" gives SIYO_KBN 1, and any other text, including
                    ' "01" or an empty string, gives 0.
                    Case "USE_SOUKO"
                        '使用倉庫
                        If PI_ValNew(i) = "1" Then
                            If Update_C11_KOUMOKU("SOUKO_CD", 1 _
                                               , PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        Else
                            If Update_C11_KOUMOKU("SOUKO_CD", 0 _
                                             , PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If

                    ' Both items are always switched together, to the same SIYO_KBN.
                    Case "USE_IRISU_CASE"
                        If PI_ValNew(i) = "1" Then
                            If Update_C11_KOUMOKU("IRI_SUR", 1, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            If Update_C11_KOUMOKU("CASE_SUR", 1, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        Else
                            If Update_C11_KOUMOKU("IRI_SUR", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                            If Update_C11_KOUMOKU("CASE_SUR", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If

                    Case "USE_KENMEI"
                        '建名有り
                        If PI_ValNew(i) = "1" Then
                            If Update_C11_KOUMOKU("KENMEI", 1, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        Else
                            If Update_C11_KOUMOKU("KENMEI", 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        End If
                    ' Only the exact value "0" switches both programs to 0; any other value,
                    ' including an empty string, switches both to 1. The empty company code makes
                    ' Update_C12_PROGRAM change these programs for every company.
                    Case "WR_OPTION"
                        Dim wrOptList() As String = {"F92", "F93"}
                        If PI_ValNew(i) = "0" Then
                            '無し
                            For j As Integer = 0 To wrOptList.Length - 1 Step 1
                                If Update_C12_PROGRAM("", wrOptList(j), 0, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                            Next
                        Else
                            For j As Integer = 0 To wrOptList.Length - 1 Step 1
                                If Update_C12_PROGRAM("", wrOptList(j), 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                            Next
                        End If

                    ' Update_R31_SOUKO_HIN runs before Update_M57_TANPIN, whose own R31_SOUKO_HIN
                    ' update then finds the rows already set here no longer earlier than the new
                    ' date. An empty value makes either helper fail, which rolls back the whole
                    ' transaction.
                    Case "ZAIKO_KAISI_YMD"
                        If Update_R31_SOUKO_HIN(PI_ValNew(i), PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                        If Update_M57_TANPIN(PI_ValNew(i), PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                End Select
            Next

            '全社対象の更新系の処理
            For i = 0 To PI_Key_zensya.Count - 1 Step 1

                Select Case PI_Key_zensya(i)
                    ' All six programs are first set to 0 for every company, and then only the
                    ' pair for the chosen software is set to 1. For example, Bugyo_i ends with C83
                    ' and F23 at 1 and the other four at 0. A value matching none of the three
                    ' cases leaves all six at 0.
                    Case "KAIKEI_SOFT"
                        '会計ソフト「弥生、奉行i、大臣」で出力グループを排他
                        For Each pg_id In {"C81", "F21", "C83", "F23", "C84", "F24"}
                            If Update_C12_PROGRAM("", pg_id, 0, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If
                        Next
                        ' CInt throws on non-numeric text, which ends in the catch block and a
                        ' rollback.
                        Select Case CInt(PI_ValNew_zensya(i))
                            Case FKDef.genmKaikeiSoft.Yayoi
                                If Update_C12_PROGRAM("", "C81", 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                                If Update_C12_PROGRAM("", "F21", 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                            Case FKDef.genmKaikeiSoft.Bugyo_i
                                If Update_C12_PROGRAM("", "C83", 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                                If Update_C12_PROGRAM("", "F23", 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                            Case FKDef.genmKaikeiSoft.Daijin
                                If Update_C12_PROGRAM("", "C84", 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                                If Update_C12_PROGRAM("", "F24", 1, PO_ErrMsg) < 0 Then
                                    Exit Try
                                End If
                        End Select
                End Select
            Next

            ' Reached only when every update and side effect has succeeded. blnTransStart is
            ' cleared next, so Finally does not roll back committed work.
            FK01.gcnnMain.Commit()
            blnTransStart = False
            nRtnVal = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame =
            New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            ' Rolls back both after an Exit Try and after an exception, because in either case
            ' nRtnVal is still -255.
            If nRtnVal <> 0 And blnTransStart = True Then
                FK01.gcnnMain.RollBack()
                blnTransStart = False
            End If
            'リソースの開放
            If rec IsNot Nothing Then
                rec.Dispose()
                rec = Nothing
            End If
        End Try
        Return nRtnVal
    End Function

    ''' <summary>
    ''' プログラムテーブルの更新
    ''' </summary>
    ''' <param name="PI_kaisyaCd">会社コード</param>
    ''' <param name="PI_Pgid">プログラムID</param>
    ''' <param name="PI_SiyoKbn">使用区分</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージ</param>
    ''' <returns>0   :正常終了
    '''         :-255  :異常終了</returns>
    Public Function Update_C12_PROGRAM(ByVal PI_kaisyaCd As String, ByVal PI_Pgid As String, ByRef PI_SiyoKbn As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Locks the matching C12_PROGRAM rows with UPDLOCK and then sets SIYO_KBN. A blank company
        ' code, after Trim, drops the KAISYA_CD condition so that every company's row for the
        ' program changes. The method opens no transaction of its own; inside KousinUnyoDB the
        ' lock lasts until that transaction ends. A Nothing company code throws on Trim and is
        ' reported as -255.
        Dim rec As DataSet = Nothing
        Dim strSql As String
        Dim lngAffRecCnt As Integer
        Dim nRtnVal As Integer = -255

        Try
            '戻り値初期化
            PO_ErrMsg = ""


            ' An empty program ID is an error rather than a no-op, so the caller's transaction is
            ' rolled back.
            If PI_Pgid = "" Then
                '更新するPGIDが１つもない場合は、検証の対象はないのでエラーとする
                PO_ErrMsg = "更新するPGIDを指定してください"
                Exit Try
            End If

            '同時に更新されないようにレコードをロックする
            strSql = "SELECT CNTER FROM C12_PROGRAM WITH (UPDLOCK) "
            strSql += "WHERE"
            strSql &= " PG_ID = '" & PI_Pgid & "' "
            ' The empty Then branch means a blank or all-space code adds no company filter. The
            ' UPDATE below repeats the same rule so that it changes exactly the rows that were
            ' locked.
            If PI_kaisyaCd.Trim = "" Then
            Else
                strSql &= " AND KAISYA_CD = '" & PI_kaisyaCd.Trim & "' "
            End If

            rec = New DataSet()
            If FK01.gcnnMain.ExecuteAdapter(strSql, rec, "") < 0 Then
                PO_ErrMsg = "プログラムテーブルのロックに失敗しました。"
                Exit Try
            End If
            rec.Dispose()
            rec = Nothing

            strSql = "UPDATE C12_PROGRAM SET "
            ' PI_SiyoKbn is ByRef but only read, and it is written unquoted as a number.
            strSql &= " SIYO_KBN = " & PI_SiyoKbn & ", "
            strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            strSql &= " CNTER = CNTER+1 "
            strSql &= "WHERE "
            strSql &= " PG_ID = '" & PI_Pgid & "' "

            If PI_kaisyaCd.Trim = "" Then
            Else
                strSql &= " AND KAISYA_CD = '" & PI_kaisyaCd.Trim & "' "
            End If

            ' Only a negative result fails. Zero affected rows, for example an unknown program ID,
            ' is still reported as success, unlike the exactly-one-row checks in KousinUnyoDB.
            If FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) < 0 Then
                PO_ErrMsg = "プログラムテーブルの更新に失敗しました(" & PI_Pgid & ")"
                Exit Try
            End If
            nRtnVal = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame =
            New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            'リソースの開放
            If rec IsNot Nothing Then
                rec.Dispose()
                rec = Nothing
            End If
        End Try
        Return nRtnVal
    End Function
    ''' <summary>
    ''' 項目スキップテーブルの更新
    ''' </summary>
    ''' <param name="PI_Koumoku">項目</param>
    ''' <param name="PI_SiyoKbn">使用区分</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージ</param>
    ''' <returns>0   :正常終了
    '''         :-255  :異常終了</returns>
    Public Function Update_C11_KOUMOKU(ByVal PI_Koumoku As String, ByRef PI_SiyoKbn As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Same lock-then-update pattern as Update_C12_PROGRAM, on C11_KOUMOKU keyed by KOUMOKU,
        ' but always limited to the company in FK01.gstrKaiCd.
        Dim rec As DataSet = Nothing
        Dim strSql As String
        Dim lngAffRecCnt As Integer
        Dim nRtnVal As Integer = -255

        Try
            '戻り値初期化
            PO_ErrMsg = ""

            ' An empty item name is rejected, so KousinUnyoDB rolls back.
            If PI_Koumoku = "" Then
                '更新する項目が１つもない場合は、検証の対象はないのでエラーとする
                PO_ErrMsg = "更新する項目名を指定してください"
                Exit Try
            End If

            '同時に更新されないようにレコードをロックする
            strSql = "SELECT CNTER FROM C11_KOUMOKU WITH (UPDLOCK) "
            strSql += "WHERE"
            strSql &= " KOUMOKU = '" & PI_Koumoku & "' AND "
            strSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            rec = New DataSet()
            If FK01.gcnnMain.ExecuteAdapter(strSql, rec, "") < 0 Then
                PO_ErrMsg = "項目スキップテーブルのロックに失敗しました。"
                Exit Try
            End If
            rec.Dispose()
            rec = Nothing

            strSql = "UPDATE C11_KOUMOKU SET "
            strSql &= " SIYO_KBN = " & PI_SiyoKbn & ", "
            strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            strSql &= " CNTER = CNTER+1 "
            strSql &= "WHERE "
            strSql &= " KOUMOKU = '" & PI_Koumoku & "' AND "
            strSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            ' Zero affected rows is not an error, so an item missing for this company is skipped
            ' without a message.
            If FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) < 0 Then
                PO_ErrMsg = "項目スキップテーブルの更新に失敗しました(" & PI_Koumoku & ")"
                Exit Try
            End If

            nRtnVal = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame =
            New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            'リソースの開放
            If rec IsNot Nothing Then
                rec.Dispose()
                rec = Nothing
            End If
        End Try
        Return nRtnVal
    End Function

    ''' <summary>
    ''' 単品マスタの在庫開始日付の更新
    ''' </summary>
    ''' <param name="PI_ZaikoKaisiYmd">在庫開始日付</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージ</param>
    ''' <returns>0   :正常終了
    '''         :-255  :異常終了</returns>
    Public Function Update_M57_TANPIN(ByVal PI_ZaikoKaisiYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Moves start dates forward only. M57_TANPIN rows, and marked R31_SOUKO_HIN rows, whose
        ' date is earlier than the new value are set to it. Rows already equal or later are left
        ' alone. Both comparisons are made in SQL against the quoted text.
        Dim rec As DataSet = Nothing
        Dim strSql As String
        Dim lngAffRecCnt As Integer
        Dim nRtnVal As Integer = -255
        Try
            '戻り値初期化
            PO_ErrMsg = ""

            ' An empty date would otherwise compare against an empty literal, so it is rejected up
            ' front.
            If PI_ZaikoKaisiYmd = "" Then
                '更新する項目が無い場合は、検証の対象はないのでエラーとする
                PO_ErrMsg = "更新する在庫開始日を指定してください"
                Exit Try
            End If

            '同時に更新されないようにレコードをロックする
            strSql = "SELECT M57.CNTER "
            strSql &= "FROM "
            strSql &= " M57_TANPIN AS M57 WITH (UPDLOCK)  "
            strSql &= "WHERE "
            strSql &= " M57.ST_KAZN_YMD < '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "' AND "
            strSql &= " M57.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            rec = New DataSet()
            If FK01.gcnnMain.ExecuteAdapter(strSql, rec, "") < 0 Then
                PO_ErrMsg = "単品マスタのロックに失敗しました。"
                Exit Try
            End If
            rec.Dispose()
            rec = Nothing

            '単品マスタの更新
            strSql = ""
            strSql = "UPDATE M57_TANPIN SET "
            strSql &= " ST_KAZN_YMD = '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "', "
            strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            strSql &= " CNTER = CNTER+1 "
            strSql &= "WHERE "
            strSql &= " ST_KAZN_YMD < '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "' AND "
            strSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' Zero affected rows counts as success, so a date that is not later than any stored
            ' date changes nothing and still returns 0.
            If FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) < 0 Then
                PO_ErrMsg = "単品マスタの在庫登録日の更新に失敗しました"
                Exit Try
            End If

            '倉庫商品累計テーブルの更新
            strSql = ""
            ' Only rows with a non-empty KANRI_NO and the SystemUse_KaisiZai kind whose INOUT_YMD
            ' is earlier than the new date are changed. Both DEN_YMD and INOUT_YMD receive the new
            ' date.
            strSql = "UPDATE R31_SOUKO_HIN SET "
            strSql &= " DEN_YMD = '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "', "
            strSql &= " INOUT_YMD = '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "', "
            strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            strSql &= " CNTER = CNTER+1 "
            strSql &= "WHERE "
            strSql &= " INOUT_YMD < '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "' AND "
            strSql &= " KANRI_NO <> '' AND "
            ' The enum is concatenated as its numeric value and compared as a quoted literal here,
            ' while Update_R31_SOUKO_HIN writes the same value unquoted.
            strSql &= " HIN_SYU_BNR = '" & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & "' AND "
            strSql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            If FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) < 0 Then
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました（開始在庫日付）"
                Exit Try
            End If
            nRtnVal = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame =
            New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            'リソースの開放
            If rec IsNot Nothing Then
                rec.Dispose()
                rec = Nothing
            End If
        End Try
        Return nRtnVal
    End Function

    ''' <summary>
    ''' 倉庫商品累計テーブルの更新
    ''' </summary>
    ''' <param name="PI_ZaikoKaisiYmd">在庫開始日付</param>
    ''' <param name="PO_ErrMsg">エラーの場合、エラーメッセージ</param>
    ''' <returns>0   :正常終了
    '''         :-255  :異常終了</returns>
    Public Function Update_R31_SOUKO_HIN(ByVal PI_ZaikoKaisiYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Sets DEN_YMD and INOUT_YMD to the new date on every SystemUse_KaisiZai row of this
        ' company whose item has TANPIN_FL 0 in M52_HIN. Unlike Update_M57_TANPIN there is no
        ' earlier-than condition, so rows with a later date are also moved back to the new value.
        Dim rec As DataSet = Nothing
        Dim strSql As String
        Dim lngAffRecCnt As Integer
        Dim nRtnVal As Integer = -255

        Try
            '戻り値初期化
            PO_ErrMsg = ""


            If PI_ZaikoKaisiYmd = "" Then
                '更新する項目が無い場合は、検証の対象はないのでエラーとする
                PO_ErrMsg = "更新する在庫開始日を指定してください"
                Exit Try
            End If

            '同時に更新されないようにレコードをロックする
            strSql = "SELECT R31.CNTER "
            strSql &= "FROM "
            strSql &= " R31_SOUKO_HIN AS R31 WITH (UPDLOCK)  "
            ' Although this is a LEFT JOIN, the WHERE test on M52.TANPIN_FL drops R31 rows without
            ' a matching item, because a NULL flag never equals 0. The join therefore behaves as
            ' an inner join.
            strSql &= " LEFT JOIN M52_HIN AS M52 ON "
            strSql &= " M52.HIN_CD = R31.HIN_CD AND "
            strSql &= " M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSql &= "WHERE "
            strSql &= " M52.TANPIN_FL = " & 0 & " AND "
            strSql &= " R31.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & " AND "
            strSql &= " R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            rec = New DataSet()
            If FK01.gcnnMain.ExecuteAdapter(strSql, rec, "") < 0 Then
                PO_ErrMsg = "倉庫商品累計のロックに失敗しました。"
                Exit Try
            End If
            rec.Dispose()
            rec = Nothing


            '倉庫商品累計テーブルの更新
            strSql = ""
            strSql = "UPDATE R31_SOUKO_HIN SET "
            strSql &= " DEN_YMD = '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "', "
            strSql &= " INOUT_YMD = '" & Replace(PI_ZaikoKaisiYmd, "'", "''") & "', "
            strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            strSql &= " INPMAN = '" & FK01.gstrInpMan & "', "
            ' The UPDATE ... FROM form joins the item table, so the counter is referenced through
            ' the R31 alias used in FROM.
            strSql &= " CNTER = R31.CNTER+1 "
            strSql &= " FROM "
            strSql &= " R31_SOUKO_HIN AS R31 "
            strSql &= " LEFT JOIN M52_HIN AS M52 ON "
            strSql &= " M52.HIN_CD = R31.HIN_CD AND "
            strSql &= " M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSql &= "WHERE "
            strSql &= " M52.TANPIN_FL = " & 0 & " AND "
            strSql &= " R31.HIN_SYU_BNR = " & FKDef.genmHinSyuBnr.SystemUse_KaisiZai & " AND "
            strSql &= " R31.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            ' Zero matching rows still returns 0.
            If FK01.gcnnMain.RunSql(strSql, lngAffRecCnt) < 0 Then
                PO_ErrMsg = "在庫開始日の更新に失敗しました"
                Exit Try
            End If

            nRtnVal = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame =
            New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            'リソースの開放
            If rec IsNot Nothing Then
                rec.Dispose()
                rec = Nothing
            End If
        End Try
        Return nRtnVal
    End Function

    '************************************************************************************************
    '機能      :プログラムIDからプログラム名を取得する
    '
    '返り値    :String = "プログラム名"
    '
    '引数      :PI_PgId   プログラムID
    '
    '機能説明  :プログラムIDからプログラム名を取得する処理
    '************************************************************************************************
    Function GetPgNm(ByVal PI_PgId As String) As String
        ' Returns the PG_NM of the first matching C12_PROGRAM row for the current company, or an
        ' empty string when there is no row or an error occurs. Errors are not returned to the
        ' caller; the message is shown in a warning box from Finally instead.
        Dim Sql As String
        Dim rec As DataSet = Nothing
        Dim sErrMsg As String = ""
        Dim rtPgNm As String = ""

        Try
            Sql = "SELECT PG_NM FROM C12_PROGRAM WHERE PG_ID = '" & PI_PgId & "' AND KAISYA_CD ='" & FK01.gstrKaiCd & "'"
            rec = New DataSet()
            ' Only a result below Ok is treated as a failure, so an empty result goes on to the
            ' row count check.
            If FK01.gcnnMain.ExecuteAdapter(Sql, rec, "") < Com01Def.Com01Err.Ok Then
                sErrMsg = "プログラムID = " & PI_PgId & " のプログラム名取得に失敗しました"
                Exit Try
            End If
            ' With no rows the name stays empty, and since sErrMsg is also empty no message box
            ' appears.
            If rec.Tables(0).Rows.Count > 0 Then
                rtPgNm = rec.Tables(0).Rows(0)("PG_NM").ToString()
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
              & vbCrLf & st.GetMethod().Name
        Finally
            ' The box is shown from Finally, so both a failed read and a caught exception reach
            ' it.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If rec IsNot Nothing Then
                ' Exceptions raised while disposing are swallowed so that they cannot replace the
                ' return value.
                Try
                    rec.Dispose()
                    rec = Nothing
                Catch ex As Exception
                    '握りつぶす
                End Try
            End If
        End Try
        Return rtPgNm
    End Function

    '--------------------------------------------------------------
    '機能：処理区分とテスト区分の判断材料データを取得する
    '
    '引数：PI_KeiyakuId  契約者ID
    '      PO_ErrMsg     エラーの場合、エラーメッセージ
    '
    '戻値：成功の場合=0、失敗の場合=0以外
    '
    '作成日：2019/02/15
    '--------------------------------------------------------------
    Public Function GetKeiyakuRecord(ByVal PI_KeiyakuId As String, ByRef PO_ErrMsg As String) As Integer

        ' Checks on the gcnnWebReportOp connection, not FK01.gcnnMain, that ApplicationWRUsers has
        ' a row with UserRole 1 and the given KEIYAKU_ID. The rows read are discarded, so only
        ' existence is reported: 0 when found, and -255 with a message when the read fails or
        ' finds nothing.
        Dim stSQL As New StringBuilder
        Dim sqlRtn As Com01Def.Com01Err
        Dim rec As DataSet = Nothing
        Dim nRtnVal As Integer = -255

        Try
            stSQL.Length = 0

            stSQL.AppendLine("SELECT ")
            stSQL.AppendLine(" Id, KEIYAKU_ID ")
            stSQL.AppendLine("FROM ")
            stSQL.AppendLine(" ApplicationWRUsers ")
            stSQL.AppendLine("WHERE ")
            stSQL.AppendLine(" UserRole = " & 1 & " AND ")
            ' Single quotes in the ID are doubled before it is placed in the literal.
            stSQL.AppendLine(" KEIYAKU_ID = '" & Replace(PI_KeiyakuId, "'", "''") & "' ")

            ' 処理情報の読み込み
            rec = New DataSet()
            sqlRtn = gcnnWebReportOp.ExecuteAdapter(stSQL.ToString, rec, "")
            ' Unlike GetUnyoInfo, an Inv result is an error here and keeps the return value at
            ' -255.
            If sqlRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "ApplicationWRUsersの読み込みに失敗しました。"
                Exit Try
            ElseIf sqlRtn = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "WebReport側で指定された契約者ＩＤが登録されていません。"
                Exit Try
            End If
            nRtnVal = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame =
                 New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            ' Disposal failures are swallowed so that they cannot hide the result or the message
            ' already set.
            Try
                If rec IsNot Nothing Then
                    rec.Dispose()
                    rec = Nothing
                End If
            Catch ex As Exception
                '握りつぶす
            End Try
        End Try
        Return nRtnVal
    End Function

End Module
