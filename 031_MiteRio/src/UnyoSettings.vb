' Keeps user-entered option values for this program in C15_UNYO, one row per value, each keyed by
' a caller's key prefix followed by a number. GetUnyoNo finds the number of a value already
' stored, and GetNewJokenNo finds the lowest unused number. SaveUserUnyo and DeleteUnyoFromDB
' combine these to insert or remove one row inside a transaction on the shared connection
' FK01.gcnnMain. SetCombo_Unyo fills combo boxes from every row under a prefix. ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu load and store MDL_Main.m_TankaInjiDecZero through FK01's settings helpers.
Imports System.Text

''' <summary>
''' Reads and writes C15_UNYO rows for program C_PG_ID and the current company code
''' FK01.gstrKaiCd. The functions return 0 on success, 15 when no row matches and -255 on any
''' other failure, with the reason in PO_ErrMsg.
''' </summary>
Public Module UnyoSettings

    '--------------------------------------------------------------------------
    '   モジュール定数宣言
    '--------------------------------------------------------------------------
    '自身のモジュール名を定数宣言
    Private Const C_MODULE_NAME As String = "MDL_D17_001"

    'Ownerフォームからポップアップ表示されているフォームに設定情報を渡場合に使用するPGID
    Public gstrMDL_D17_001_OwnerPgid As String
    Public gstrMDL_D17_001_OwnerJpnName As String

    '-------------------------------------------------------------------------------
    ' 機能      : 運用設定マスタから指定された項目のNoを取得      
    '           : 
    ' 返り値    : 0   ： 正常
    '           : 0以外： 異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function GetUnyoNo(ByVal PI_UnyoKey As String,
                              ByVal PI_KeyNm As String,
                              ByVal PI_UnyoVal As String,
                              ByRef PO_UnyoNo As Integer,
                              ByRef PO_ErrMsg As String) As Integer

        '十行定数宣言
        Const C_FUNCTION_NAME As String = "GetUnyoNo"

        '十変数宣言
        Dim intRtn As Integer = -255                    ' 戻値
        Dim usrErr As Com01Def.Com01Err             ' ユーザー定義エラー

        Dim SelDs As DataSet = Nothing
        Dim SelSql As New System.Text.StringBuilder

        Try
            '初期化
            PO_ErrMsg = ""
            ' Both outputs are reset first, so a caller sees 0 and an empty message unless a later
            ' step sets them.
            PO_UnyoNo = 0

            'SQL作成
            SelSql.AppendLine("SELECT UNYO_KEY FROM C15_UNYO WHERE ")
            ' Matches every UNYO_KEY that starts with the prefix and holds the given value, within
            ' this program and company.
            SelSql.AppendLine(" UNYO_KEY LIKE '" & Replace(PI_UnyoKey, "'", "''") & "%' AND ")
            SelSql.AppendLine(" UNYO_VAL = '" & Replace(PI_UnyoVal, "'", "''") & "' AND ")
            SelSql.AppendLine(" PG_ID = '" & C_PG_ID & "' AND ")
            SelSql.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            ' Only the first row is read below, so with several matches the one with the lowest
            ' KEY_NM wins.
            SelSql.AppendLine("ORDER BY KEY_NM ")

            'DataSet作成
            SelDs = New DataSet

            usrErr = FK01.gcnnMain.ExecuteAdapter(SelSql.ToString, SelDs, "")
            If usrErr < 0 Then
                PO_ErrMsg = PI_KeyNm & "の存在チェックに失敗しました"
                Exit Try
            ElseIf usrErr = Com01Def.Com01Err.Inv Then
                intRtn = 15     '該当データなし
                Exit Try
            Else
                Dim TmpUnyoKey As String
                TmpUnyoKey = CStr(SelDs.Tables(0).Rows(0).Item("UNYO_KEY"))
                ' Removing the prefix leaves the numeric suffix, e.g. prefix "ABC" and key "ABC12"
                ' give "12" and PO_UnyoNo 12.
                TmpUnyoKey = TmpUnyoKey.Replace(PI_UnyoKey, "")
                ' A suffix that is not numeric, such as "X" left from "ABCX", is reported as an
                ' error and PO_UnyoNo stays 0.
                If IsNumeric(TmpUnyoKey) Then
                    PO_UnyoNo = CInt(TmpUnyoKey)
                Else
                    PO_ErrMsg = PI_KeyNm & "のNoを取得できませんでした   " & TmpUnyoKey
                    Exit Try
                End If
            End If

            intRtn = 0       '戻り値

        Catch ex As Exception
            Dim SF As StackFrame = (New StackTrace).GetFrame(0)
            '予期せぬｴﾗ-
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                         & SF.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                         & SF.GetMethod.Name

        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 新しい項目の番号を取得する
    '           : 
    ' 返り値    : 0   ： 正常
    '           : 0以外： 異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function GetNewJokenNo(ByVal PI_UnyoKey As String,
                                  ByVal PI_KeyNm As String,
                                  ByRef PO_UnyoNo As Integer,
                                  ByRef PO_ErrMsg As String) As Integer

        '十行定数宣言
        Const C_FUNCTION_NAME As String = "GetNewJokenNo"   ' 実行中関数名
        '十変数宣言
        Dim intRtn As Integer = -255                        ' 戻値
        Dim SelDs As DataSet = Nothing
        Dim SelSql As New System.Text.StringBuilder

        Try
            '初期化
            PO_ErrMsg = ""
            ' -1 marks a failed lookup; it becomes 1 only once the query has succeeded.
            PO_UnyoNo = -1

            SelDs = New DataSet

            'SQL作成
            SelSql.AppendLine("SELECT UNYO_KEY FROM C15_UNYO WHERE ")
            ' Rows are selected by KEY_NM, not by prefix, so numbers are counted among the rows
            ' sharing that name.
            SelSql.AppendLine(" KEY_NM = '" & Replace(PI_KeyNm, "'", "''") & "' AND ")
            SelSql.AppendLine(" PG_ID = '" & C_PG_ID & "' AND ")
            SelSql.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            SelSql.AppendLine("ORDER BY KEY_NM ")


            If FK01.gcnnMain.ExecuteAdapter(SelSql.ToString, SelDs, "") < 0 Then
                'データの取得に失敗した時
                PO_ErrMsg = "運用設定マスタから項目名取得に失敗しました。"
                Exit Try
            End If

            PO_UnyoNo = 1

            If SelDs.Tables(0).Rows.Count > 0 Then
                ' Counts up from 1 until prefix plus number is free, giving the lowest gap: with
                ' ABC1 and ABC2 present the result is 3, with ABC1 and ABC3 it is 2, and with no
                ' rows it is 1.
                Do While SelDs.Tables(0).Select("UNYO_KEY = '" & PI_UnyoKey & PO_UnyoNo & "'").Length <> 0
                    PO_UnyoNo = PO_UnyoNo + 1
                Loop
            End If


            intRtn = 0       '戻り値

        Catch ex As Exception
            Dim SF As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                            & SF.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                            & SF.GetMethod.Name

        Finally
            Try
                If SelDs IsNot Nothing Then
                    SelDs.Dispose()
                End If
            Catch ex As Exception
                '後処理のため、例外は無視
            End Try
        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 入力されたユーザー運用項目をマスタに保存
    '           : 
    ' 引数      : 
    ' 返り値    : 0   ： 保存完了
    '           : 0以外： 保存異常
    '
    ' 機能説明  : 
    '
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function SaveUserUnyo(ByRef PI_UnyoKey As String,
                                 ByVal PI_KeyNm As String,
                                 ByVal PI_UnyoVal As String,
                                 ByVal PI_Bikou As String,
                                 ByRef PO_ErrMsg As String) As Integer


        '十行定数宣言
        Const C_FUNCTION_NAME As String = "SaveUserTankaJYuni"  ' 実行中関数名

        '十変数宣言
        Dim intRtn As Integer = -255                            ' 戻値
        Dim blnTrans As Boolean       'トランザクション処理判定
        Dim intSubRtn As Integer      '呼出し関数の戻値

        Dim SqlBuf As New System.Text.StringBuilder             'SQL命令文格納ﾊﾞｯﾌｧ
        Dim SelDs As DataSet = Nothing                          'SELECT用データセット

        Dim TmpUnyoKey As String
        Dim intUnyoNo As Integer = 0

        Try
            'UnyoNoの発番
            intSubRtn = GetUnyoNo(PI_UnyoKey, PI_KeyNm, PI_UnyoVal, intUnyoNo, PO_ErrMsg)

            ' A negative result means the lookup failed and PO_ErrMsg already holds its reason.
            If intSubRtn < 0 Then
                Exit Try
            ElseIf intSubRtn = 0 Then
                ' A value already stored ends with 0 and no insert, so saving the same value twice
                ' leaves one row.
                intRtn = 0
                Exit Try
            ElseIf intSubRtn = 15 Then
                ' 15 means the value is new, so a fresh number is taken from the rows sharing
                ' PI_KeyNm.
                intSubRtn = GetNewJokenNo(PI_UnyoKey, PI_KeyNm, intUnyoNo, PO_ErrMsg)
                If intSubRtn < 0 Then
                    Exit Try
                End If
            End If

            ' E.g. prefix "ABC" and number 3 form the key "ABC3" used in the insert.
            TmpUnyoKey = PI_UnyoKey & intUnyoNo

            '---------------------------------------------------------------------
            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True     ' トランザクション判定

            '運用設定マスタのロック
            SqlBuf.AppendLine("SELECT * FROM C15_UNYO WITH (UPDLOCK) WHERE ")
            SqlBuf.AppendLine(" TAN_CD = '' AND ")
            SqlBuf.AppendLine(" PG_ID = '" & C_PG_ID & "' AND ")
            SqlBuf.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            SelDs = New DataSet
            ' A failed lock query exits with the transaction open, and Finally rolls it back.
            If FK01.gcnnMain.ExecuteAdapter(SqlBuf.ToString, SelDs, "") < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            ' The locks belong to the transaction, not to the DataSet, so disposing it keeps them;
            ' the buffer is emptied so the INSERT starts fresh.
            SelDs.Dispose()
            SelDs = Nothing
            SqlBuf.Length = 0

            '運用設定マスタの追加
            SqlBuf.AppendLine("INSERT INTO C15_UNYO ")
            SqlBuf.AppendLine("(")
            SqlBuf.AppendLine(" KAISYA_CD, PG_ID, ")
            SqlBuf.AppendLine(" UNYO_KEY, ")
            SqlBuf.AppendLine(" KEY_NM, ")
            SqlBuf.AppendLine(" UNYO_VAL, ")
            SqlBuf.AppendLine(" BIKOU_1, ")
            SqlBuf.AppendLine(" TRK_YMD, ")
            SqlBuf.AppendLine(" MNT_YMD, ")
            SqlBuf.AppendLine(" INPMAN ")
            SqlBuf.AppendLine(") VALUES ( ")
            SqlBuf.AppendLine("'" & Replace(FK01.gstrKaiCd, "'", "''") & "', '" & C_PG_ID & "', ")
            SqlBuf.AppendLine("'" & Replace(TmpUnyoKey, "'", "''") & "', ")
            SqlBuf.AppendLine("'" & Replace(PI_KeyNm, "'", "''") & "', ")
            SqlBuf.AppendLine("'" & Replace(PI_UnyoVal, "'", "''") & "', ")
            SqlBuf.AppendLine("'" & Replace(PI_Bikou, "'", "''") & "', ")
            ' TRK_YMD and MNT_YMD are both filled from GetSvrTime(False), called once for each
            ' column.
            SqlBuf.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "', ")
            SqlBuf.AppendLine("'" & FK01.gcnnMain.GetSvrTime(False) & "', ")
            SqlBuf.AppendLine("'" & Replace(FK01.gstrInpMan, "'", "''") & "' ")
            SqlBuf.AppendLine(")")
            If FK01.gcnnMain.RunSql(SqlBuf.ToString, 0) <> 0 Then
                PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                Exit Try
            End If

            '-------------------------------------------------------------------------------
            'コミット
            FK01.gcnnMain.Commit()

            ' Clearing blnTrans and setting intRtn to 0 each keep Finally from rolling back the
            ' committed insert.
            blnTrans = False
            intRtn = 0      '戻り値


        Catch ex As Exception
            Dim SF As StackFrame = (New StackTrace).GetFrame(0)
            '予期せぬｴﾗ-
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                         & SF.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                         & SF.GetMethod.Name

        Finally
            ' Rolls back only when a transaction was begun and the save did not reach 0, including
            ' after an exception.
            If intRtn <> 0 And blnTrans Then
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If

        End Try
        Return intRtn

    End Function
    '-------------------------------------------------------------------------------
    ' 機能      : 運用設定マスタに、名称がPI_KeyNm、値がPI_UnyoValのデータが存在する場合に
    '           : 削除を行う。
    ' 引数      : PI_KeyNm：キーオプション名
    ' 返り値    : 0   ： 処理完了
    '           : 0以外： 処理失敗
    '-------------------------------------------------------------------------------
    Public Function DeleteUnyoFromDB(ByVal PI_UnyoKey As String, _
                                     ByVal PI_KeyNm As String, _
                                     ByVal PI_UnyoVal As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        '十行定数宣言
        Const C_FUNCTION_NAME As String = "DeleteUnyoFromDB"    ' 実行中関数名

        '十変数宣言
        Dim intRtn As Integer = -255             ' 戻値
        Dim blnTrans As Boolean                  ' トランザクション判定
        Dim SqlBuf As New System.Text.StringBuilder ' SQL命令文格納ﾊﾞｯﾌｧ
        Dim intUnyoNo As Integer                 ' 運用設定マスタキーNoカウンター

        Try

            PO_ErrMsg = ""

            ' Only a negative result stops here; on 15 no row matched, the number stays 0, and the
            ' DELETE below targets the prefix followed by 0.
            If GetUnyoNo(PI_UnyoKey, PI_KeyNm, PI_UnyoVal, intUnyoNo, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            'SQL文の追加
            SqlBuf.AppendLine("DELETE FROM C15_UNYO WHERE ")
            ' The key is rebuilt as prefix plus number, e.g. "ABC" and 2 delete only "ABC2" for
            ' this program and company.
            SqlBuf.AppendLine(" UNYO_KEY = '" & Replace(PI_UnyoKey & intUnyoNo, "'", "''") & "' AND ")
            SqlBuf.AppendLine(" PG_ID = '" & C_PG_ID & "' AND ")
            SqlBuf.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            If FK01.gcnnMain.RunSql(SqlBuf.ToString, 0) <> 0 Then
                PO_ErrMsg = PI_KeyNm & "の項目削除に失敗しました。"
                Exit Try
            End If

            'コミット
            FK01.gcnnMain.Commit()

            blnTrans = False

            intRtn = 0      '戻り値


        Catch ex As Exception
            Dim SF As StackFrame = (New StackTrace).GetFrame(0)
            '予期せぬｴﾗ-    
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & SF.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                     & SF.GetMethod.Name
        Finally
            ' Rolls back when the transaction was begun but the method left before setting 0,
            ' including after an exception.
            If intRtn <> 0 And blnTrans Then
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If
        End Try
        Return intRtn

    End Function
    '-------------------------------------------------------------------------------
    ' 機能      : 運用設定マスタから、コンボボックスの値を登録する。
    ' 引数      : 
    '           :
    ' 返り値    : 0   ： 処理完了
    '           : 0以外： 処理失敗
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function SetCombo_Unyo(ByVal PI_UnyoKey As String, _
                                  ByVal PI_KeyNm As String, _
                                  ByVal PI_FirstBlank As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ParamArray PO_CboBox() As Object) As Integer

        Dim intRtn As Integer = -255         ' 戻値
        Dim usrErr As Com01Def.Com01Err  ' ユーザー定義エラー
        Dim SelDs As DataSet = Nothing
        Dim SqlBuf As New System.Text.StringBuilder
        Dim intRow As Integer
        Dim intCol As Integer
        Dim intGetBDY As Integer
        Dim cboTarget As Ctl_GcColorCombo

        Try
            'C15_UNYOの中身はgstrKaiCd別に設定する。
            PO_ErrMsg = ""

            '引数からUBoundを渡し配列をいくつ作成するか参照
            intGetBDY = UBound(PO_CboBox)

            For intCol = 0 To intGetBDY
                ' Every argument must be a Ctl_GcColorCombo; any other type makes DirectCast
                ' throw, which ends in the Catch with -255.
                cboTarget = DirectCast(PO_CboBox(intCol), Ctl_GcColorCombo)
                cboTarget.Items.Clear()
                ' The optional blank entry is added before the query, so it is present even when
                ' the query fails or finds nothing.
                If PI_FirstBlank = True Then
                    cboTarget.AddList("", "")
                End If
            Next

            SqlBuf.AppendLine("SELECT * FROM C15_UNYO WHERE ")
            ' Every value under the prefix is listed whatever its KEY_NM, ordered by UNYO_KEY.
            SqlBuf.AppendLine(" UNYO_KEY LIKE '" & Replace(PI_UnyoKey, "'", "''") & "%' AND ")
            SqlBuf.AppendLine(" PG_ID = '" & C_PG_ID & "' AND ")
            SqlBuf.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            SqlBuf.AppendLine("ORDER BY UNYO_KEY ")


            'DataSet作成
            SelDs = New DataSet

            usrErr = FK01.gcnnMain.ExecuteAdapter(SqlBuf.ToString, SelDs, "")
            If usrErr < 0 Then
                PO_ErrMsg = "運用設定マスタから" & PI_KeyNm & "の取得に失敗しました。"
                Exit Try
            ElseIf usrErr = Com01Def.Com01Err.Inv Then
                ' With no data the boxes keep only what the first loop left, empty or the blank
                ' entry, and SelectedIndex is not set.
                intRtn = 15     '該当データなし
                Exit Try
            Else

                For intCol = 0 To intGetBDY

                    cboTarget = DirectCast(PO_CboBox(intCol), Ctl_GcColorCombo)

                    For intRow = 0 To SelDs.Tables(0).Rows.Count - 1
                        ' Each row adds its trimmed UNYO_VAL and BIKOU_1 to every box, so all
                        ' boxes receive the same list.
                        cboTarget.AddList(SelDs.Tables(0).Rows(intRow)("UNYO_VAL").ToString.Trim, SelDs.Tables(0).Rows(intRow)("BIKOU_1").ToString.Trim)
                    Next

                    ' i番目のコンボボックスを1列目に設定
                    DirectCast(PO_CboBox(intCol), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                intRtn = 0

            End If

        Catch ex As Exception
            Dim SF As StackFrame = (New StackTrace).GetFrame(0)
            '予期せぬｴﾗ-

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & SF.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                        & SF.GetMethod.Name

            Exit Try
        Finally
            Try
                If SelDs IsNot Nothing Then
                    SelDs.Dispose()
                End If
            Catch ex As Exception
                '後処理のため、例外は無視
            End Try
        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 運用設定マスタから、各画面で共通の情報（トンース金額端数処理区分）を読みだす
    ' 引数      : 
    '           : 
    ' 返り値    : 
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Sub ReadUnyo_Kyoyu()

        Dim strVal As String = ""

        Try
            Dim TmpVal As String = ""

            ' The setting is read under key TANKA_INJI_DEC_ZERO for this program; the helper's
            ' return value is not checked, so only the conversion below decides whether the
            ' setting changes.
            FK01.FK01_GetUnyoInfoOne(C_PG_ID, _
                                     "", _
                                     "TANKA_INJI_DEC_ZERO", _
                                     TmpVal, _
                                     strVal, _
                                     "", "", "")
            Try
                ' CInt of an empty or non-numeric string throws and the inner Catch keeps the
                ' current value, Space by default; any integer is accepted, even one outside 0 to
                ' 2, because an enum assignment is not range-checked.
                m_TankaInjiDecZero = CInt(TmpVal)

            Catch ex As Exception

            End Try

        Catch ex As Exception

            '取得できない場合は、すべて0円以外の初期値表示

        End Try

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : 運用設定マスタへ、各画面で共通の情報を書き込む
    ' 引数      : 
    '           : 
    ' 返り値    : 
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Sub WriteUnyo_Kyoyu()

        Dim Wk As String = ""

        Try

            ' Stores the enum as its number under the same key ReadUnyo_Kyoyu reads, e.g. Space is
            ' written as "2"; any exception is swallowed, so a failed write goes unreported.
            FK01.FK01_WriteUnyoInfo(C_PG_ID, _
                                    "", _
                                    "TANKA_INJI_DEC_ZERO", _
                                    CInt(m_TankaInjiDecZero).ToString, _
                                    Wk, _
                                    True, True, "", "", "", "")

        Catch ex As Exception

        End Try

    End Sub

End Module
