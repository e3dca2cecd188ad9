' Writes the entered closing date into the customer master (M32_TOKSK) in bulk, reads one
' customer's update counter, warns about order slips not yet fully shipped, removes this
' terminal's in-progress rows from C15_UNYO, and flags closing dates far from today. Both bulk
' updates pick their customers through WLU10_SEIQ_SIME_2 rows with DATA_FL = 1 for the current
' terminal (gstrTanmatu) and company (gstrKaiCd), so that work table must be filled before they
' run. Each of them adds 1 to CNTER, which is the value ReadTokskCnter returns. The functions
' return 0 on success and -255 on failure, or -150 for a missing customer in ReadTokskCnter, with
' the reason in PO_ErrMsg.
Imports MiteRio.Com01Def
Imports GrapeCity.Win.Editors

Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

    '定数宣言

    'メンバー変数

    Private Structure typSeqsk
        ''' <summary>
        ''' Holds one billing code's master values plus derived fields such as the latest opening
        ''' date and summed opening amount; Initialize must be called before use, because a
        ''' Structure's String fields otherwise start as Nothing rather than "".
        ''' </summary>
        Dim SEQSK_CD As String                       '請求先コード
        Dim SEQSK_NM1 As String                      '請求先名１
        Dim SEQSK_NM2 As String                      '請求先名２
        Dim SEQSK_RM As String                       '請求先略名
        Dim ST_SEZN_YMD As String                    '期首日付
        Dim ST_SEZN_KIN As Decimal                   '期首金額
        Dim KNG_HSU_FL As FKDef.genmKngHsuFl         '金額端数処理区分
        Dim EIG_TNT_CD As String                     '営業担当者コード
        Dim JIGYOU_CD As String                      '事業所コード
        Dim TOKSK_BNR_CD As String                   '得意先番地コード
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl       '消費税計算処理区分
        Dim TAX_HSU_FL As FKDef.genmTaxHsuFl         '消費税端数処理区分
        Dim SEIQ_SIM_YMD As String                   '請求締切日付
        Dim SIME_TIME As String                      '締切処理時刻
        Dim SEIQ_KAKUTEI_YMD As String               '請求確定日付
        Dim KAKUTEI_TIME As String                   '確定処理時刻
        ''' <summary>
        ''' Kept as an Integer (0 after Initialize), unlike the enum-typed flag fields above it.
        ''' </summary>
        Dim SIME_GO_HENKO_FL As Integer              '締切後変更フラグ
        Dim NYUKIN_GRP_KBN As String                 '入金グループ区分
        ''' <summary>
        ''' Together with ST_SEZN_KIN_Sum, this is a value derived across records rather than read
        ''' from a single column.
        ''' </summary>
        Dim ST_SEZN_YMD_Max As String                '最終期首日付
        Dim ST_SEZN_KIN_Sum As Decimal               '期首金額累計
        Dim CNTER As Integer                         'カウンタ
        Dim M29_BUKA_CD As String                    '得意先部課マスタの部課コード
        Dim M28_JIGYOU_CD As String                  '得意先事業所マスタの事業所コード
        Dim SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
        ''' <summary>
        ''' Resets every field, including the nested SimeYmdChkArgs, so a reused instance carries
        ''' nothing over from a previous billing code.
        ''' </summary>
        Public Sub Initialize()
            Me.SEQSK_CD = ""
            Me.SEQSK_NM1 = ""
            Me.SEQSK_NM2 = ""
            Me.SEQSK_RM = ""
            Me.ST_SEZN_YMD = ""
            Me.ST_SEZN_KIN = 0
            ' The rounding and tax fields default to the Down and SeiqSoto members rather than to
            ' an enum value of 0.
            Me.KNG_HSU_FL = FKDef.genmKngHsuFl.Down
            Me.EIG_TNT_CD = ""
            Me.JIGYOU_CD = ""
            Me.TOKSK_BNR_CD = ""
            Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            Me.TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            Me.SEIQ_SIM_YMD = ""
            Me.SIME_TIME = ""
            Me.SEIQ_KAKUTEI_YMD = ""
            Me.KAKUTEI_TIME = ""
            Me.SIME_GO_HENKO_FL = 0
            Me.NYUKIN_GRP_KBN = ""
            Me.ST_SEZN_YMD_Max = ""
            Me.ST_SEZN_KIN_Sum = 0
            ' The counter starts at -1, not 0, so a reset record stays distinguishable from one
            ' whose stored counter is 0.
            Me.CNTER = -1
            Me.M29_BUKA_CD = ""
            Me.M28_JIGYOU_CD = ""
            Me.SimeYmdChkArgs.Initialize()
        End Sub
    End Structure

    ''' <summary>
    ''' Zero-based column positions; because the members after SEQSK_CD auto-increment, ColCnt
    ''' becomes 7, the number of columns listed before it.
    ''' </summary>
    Private Enum colIdx As Integer
        SEQSK_CD = 0        '請求先コード
        SEQSK_NM1           '請求先名１
        SEQSK_NM2           '請求先名２
        SEIQ_SIM_YMD        '請求締切日付
        SIME_TIME           '締切処理時刻
        SIME_GO_HENKO_FL    '締切後変更フラグ
        NYUKIN_GRP_KBN      '入金グループ区分
        ColCnt              '列数
    End Enum
    ''' <summary>
    ''' Screen states: InitErr is 0, and the condition-entry and result-list modes follow as 1 and
    ''' 2.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Joken   '抽出条件入力画面
        Kekka   '抽出結果一覧表示画面
    End Enum

#Region "更新処理関連"

    ''' -----------------------------------------------------------------------------
    ''' 機能      : M32_TOKSK(得意先マスタ)を１括更新する処理
    ''' 返り値    : =0: 成功
    '''             =0以外:エラーコード
    ''' 機能説明  :
    ''' 注意事項  : 
    ''' 作成 2020/07/29
    ''' </summary>
    ''' <param name="PI_MntYmd">(INP)メンテナンス日付</param>
    ''' <param name="PO_ErrMsg">(OUT)メッセージ編集用</param>
    ''' <returns>=0: 成功,=0以外: 失敗</returns>
    Public Function Update_M32_TOKSK_Ikkatu(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const ProcName As String = "Update_M32_TOKSK_Ikkatu"
        Dim recCount As Integer
        Dim strSql As New System.Text.StringBuilder

        Try
            ' Starting at -255 means every Exit Function and every caught exception returns -255;
            ' only the final line of the Try returns 0.
            Update_M32_TOKSK_Ikkatu = -255
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("UPDATE M32_TOKSK ")
            strSql.AppendLine("SET ")
            ' The closing date and the continuation date get the same converted text-box value,
            ' and the continuation and post-closing change flags are both reset to 0.
            strSql.AppendLine(" KEIZOKU_YMD = '" & Com06_DDto99(txtSimeYmd.Text) & "', ")
            ' The two time columns and MNT_YMD all receive PI_MntYmd, so the caller's single value
            ' marks this whole batch.
            strSql.AppendLine(" KEIZOKU_TIME = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" KEIZOKU_GO_HENKO_FL = 0, ")
            strSql.AppendLine(" SEIQ_SIM_YMD = '" & Com06_DDto99(txtSimeYmd.Text) & "', ")
            strSql.AppendLine(" SEIQ_FL = " & 0 & ", ")
            strSql.AppendLine(" SIME_TIME = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" SIME_GO_HENKO_FL = 0, ")
            strSql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            ' Incrementing CNTER means a counter read earlier through ReadTokskCnter differs from
            ' the stored one after this update.
            strSql.AppendLine(" CNTER = CNTER + 1 ")
            strSql.AppendLine("WHERE ")

            ' The subquery matches SEQSK_CD, so every customer row billed to a flagged billing
            ' code is updated, not just the billing customer itself; the TOKSK_CD alias does not
            ' affect the IN match.
            strSql.AppendLine(" SEQSK_CD IN ")
            strSql.AppendLine("   (SELECT SEQSK_CD AS TOKSK_CD FROM WLU10_SEIQ_SIME_2 ")
            strSql.AppendLine("    WHERE ")
            strSql.AppendLine("     DATA_FL = 1 AND ")
            strSql.AppendLine("     TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine("     KAISYA_CD = '" & gstrKaiCd & "') AND ")

            ' The outer company filter repeats the inner one, so rows with the same codes under
            ' another company stay untouched.
            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Only Ok leads on to a return of 0; LockErr and any other result leave -255 and a
            ' message naming which date failed.
            Select Case gcnnMain.RunSql(strSql.ToString(), recCount)
                Case Com01Err.Ok
                    '何もしない
                Case Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした(最終請求締切日)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました(最終請求締切日)"
                    Exit Function
            End Select
            '処理成功:戻り値(0:正常)
            Update_M32_TOKSK_Ikkatu = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & st.GetMethod().ReflectedType.ToString & vbNewLine _
                & st.GetMethod().Name
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 機能      : M32_TOKSK(得意先マスタ)を１括更新する処理
    ''' 返り値    : =0: 成功
    '''             =0以外:エラーコード
    ''' 機能説明  :
    ''' 注意事項  : 
    ''' 作成 2022/04/25
    ''' </summary>
    ''' <param name="PI_MntYmd">(INP)メンテナンス日付</param>
    ''' <param name="PO_ErrMsg">(OUT)メッセージ編集用</param>
    ''' <returns>=0: 成功,=0以外: 失敗</returns>
    Public Function Update_M32_TOKSK_Ikkatu_KAKUTEI(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Const ProcName As String = "Update_M32_TOKSK_Ikkatu_KAKUTEI"
        Dim recCount As Integer
        Dim strSql As New System.Text.StringBuilder

        Try
            ' Same pattern as the closing update, but it sets only the confirmation date, its
            ' time, MNT_YMD and CNTER, and leaves the closing fields and flags unchanged.
            Update_M32_TOKSK_Ikkatu_KAKUTEI = -255
            PO_ErrMsg = ""
            strSql.Length = 0
            strSql.AppendLine("UPDATE M32_TOKSK ")
            strSql.AppendLine("SET ")
            strSql.AppendLine(" SEIQ_KAKUTEI_YMD = '" & Com06_DDto99(txtSimeYmd.Text) & "', ")
            strSql.AppendLine(" KAKUTEI_TIME = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")
            strSql.AppendLine(" CNTER = CNTER + 1 ")
            strSql.AppendLine("WHERE ")

            strSql.AppendLine(" SEQSK_CD IN ")
            strSql.AppendLine("   (SELECT SEQSK_CD AS TOKSK_CD FROM WLU10_SEIQ_SIME_2 ")
            strSql.AppendLine("    WHERE ")
            strSql.AppendLine("     DATA_FL = 1 AND ")
            strSql.AppendLine("     TANID = '" & gstrTanmatu & "' AND ")
            strSql.AppendLine("     KAISYA_CD = '" & gstrKaiCd & "') AND ")

            strSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Failure messages carry the suffix (最終請求確定日) so the caller can tell this step apart
            ' from the closing-date update.
            Select Case gcnnMain.RunSql(strSql.ToString(), recCount)
                Case Com01Err.Ok
                    '何もしない
                Case Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため、更新処理ができませんでした(最終請求確定日)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました(最終請求確定日)"
                    Exit Function
            End Select
            '処理成功:戻り値(0:正常)
            Update_M32_TOKSK_Ikkatu_KAKUTEI = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & st.GetMethod().ReflectedType.ToString & vbNewLine _
                & st.GetMethod().Name
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' 機能      : 得意先マスタからカウンタを取得する。
    ''' 返り値    : =0: 成功
    '''             =0以外:エラーコード
    ''' 機能説明  :
    ''' 注意事項  : 
    ''' 作成 2020/07/20
    ''' </summary>
    ''' <param name="PI_KaisyaCd">(INP)会社コード</param>
    ''' <param name="PI_TokskCd">(INP)得意先コード</param>
    ''' <param name="PO_NewCnter">(OUT)カウンタ値(得意先Cnter)</param>
    ''' <param name="PO_ErrMsg">(OUT)メッセージ編集用</param>
    ''' <returns>=0: 成功,=0以外: 失敗</returns>
    Public Function ReadTokskCnter(ByVal PI_KaisyaCd As String, ByVal PI_TokskCd As String, ByRef PO_NewCnter As Integer,
                                   ByRef PO_ErrMsg As String) As Integer
        Const ProcName As String = "ReadTokskCnter"
        Dim strSql As String
        Dim ds As DataSet = Nothing

        Try
            ' The -150 result is kept apart from -255 so a caller can tell a deleted customer from
            ' a lock or database failure.
            ReadTokskCnter = -255
            PO_ErrMsg = ""

            strSql = ""
            strSql = strSql & "SELECT CNTER FROM M32_TOKSK "
            strSql = strSql & "WHERE "
            ' Single quotes are doubled so codes containing an apostrophe still form valid SQL
            ' literals.
            strSql = strSql & " TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter(strSql, ds, "")
                Case Com01Err.Ok
                    ' The counter is read from the first row only; PO_NewCnter is written only on
                    ' this Ok path.
                    PO_NewCnter = CInt(ds.Tables(0).Rows(0).Item("CNTER"))
                ' Inv is treated as the customer no longer existing, per the message text.
                Case Com01Err.Inv
                    ReadTokskCnter = -150
                    PO_ErrMsg = "対象の得意先は既に削除されています。(更新カウンタ取得)" & vbNewLine _
                                & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
                Case Com01Err.LockErr
                    PO_ErrMsg = "他の処理で処理中のため更新できません。（更新カウンタ取得）" & vbNewLine _
                                & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。（更新カウンタ取得）" & vbNewLine _
                                & "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
            End Select

            ReadTokskCnter = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
            & st.GetMethod().ReflectedType.ToString & vbNewLine _
            & st.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so cleanup cannot replace the result or message
            ' already set.
            Try
                'データセット破棄
                If Not IsNothing(ds) Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                '例外処理はしない
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 請求締切対象の中に未出荷状態のデータがある場合は注意喚起するメッセージの表示ダイアログを表示する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckMiSyukka(ByRef PO_ErrMsg As String) As Integer


        Dim strSql As New System.Text.StringBuilder
        Dim inSequstkCdList As String = ""

        Dim ds As DataSet
        Const ProcName As String = "CheckMiSyukka"

        Try

            ' PO_ErrMsg stays empty when the user declines the dialog, so -255 with an empty
            ' message means the user cancelled rather than an error.
            CheckMiSyukka = -255
            PO_ErrMsg = ""
            'セットされた請求先コード一覧を作成
            For i As Integer = 0 To m_SelLst.Count - 1
                If i <> 0 Then
                    inSequstkCdList += ","
                End If
                inSequstkCdList = inSequstkCdList & "'" & Replace(m_SelLst(i).SEQSK_CD, "'", "''") & "'"
            Next

            strSql.Length = 0
            ' DISTINCT leaves one row per customer even when that customer has many matching slip
            ' lines.
            strSql.AppendLine("SELECT DISTINCT H.TOKSK_CD, M32.TOKSK_RM FROM ")
            strSql.AppendLine(" D06_JYU_HD AS H ")
            strSql.AppendLine(" LEFT JOIN D07_JYU_BD AS B ON ")
            strSql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSql.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            ' Only customers whose own code equals their billing code are joined; the IN filter on
            ' M32.SEQSK_CD then drops header rows without such a match.
            strSql.AppendLine("  M32.TOKSK_CD = M32.SEQSK_CD AND ")
            strSql.AppendLine("  M32.TOKSK_CD = H.TOKSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "'")
            strSql.AppendLine("WHERE ")
            ' Lines whose shipping flag is not the All member, and whose slip type is not '490',
            ' count as unshipped.
            strSql.AppendLine(" B.SYUKKA_FL <> " & FKDef.genmSyukkaFl.All & " AND ")
            strSql.AppendLine(" B.DENKU_CD <> '490' AND ")
            ' The delivery date is compared as text against the entered date, so both must use the
            ' same digit layout for the ordering to hold.
            strSql.AppendLine(" H.HAIT_YMD <= '" & Replace(txtSimeYmd.Text, "'", "''") & "' AND ")
            strSql.AppendLine(" M32.SEQSK_CD IN (" & inSequstkCdList & ") AND ")
            strSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "'")
            strSql.AppendLine("ORDER BY ")
            strSql.AppendLine("  H.TOKSK_CD, M32.TOKSK_RM ")

            ds = New DataSet
            ' Only a negative adapter result counts as failure here; other non-Ok codes fall
            ' through to the row check.
            If gcnnMain.ExecuteAdapter(strSql.ToString(), ds, "") < 0 Then
                PO_ErrMsg = "未出荷データの取得に失敗しました。"
                Exit Function
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                Dim msg As String = "未出荷の受注伝票があります。請求締切処理を続行しますか？"
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    msg = msg & vbNewLine & CStr(ds.Tables(0).Rows(i).Item("TOKSK_RM")) & " (得意先コード：" & CStr(ds.Tables(0).Rows(i).Item("TOKSK_CD")).Trim & ")"
                Next

                ' Button2 (No) is the default, so pressing Enter stops the closing; only Yes lets
                ' the function return 0.
                If MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   System.Windows.Forms.MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Function
                End If
            End If

            '処理成功:戻り値(0:正常)
            CheckMiSyukka = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & st.GetMethod().ReflectedType.ToString & vbNewLine _
                & st.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Removes this terminal's 'SIME_SYORI_%' rows for program LU10; errors are shown to the user
    ''' here rather than returned, so callers go on regardless.
    ''' </summary>
    Private Sub DeleteUnyo_ProcessingData()
        Const ProcName As String = "DeleteUnyo_ProcessingData"
        Dim sql As New System.Text.StringBuilder
        Dim rtnCd As String = ""
        Try
            sql.Length = 0
            sql.AppendLine("DELETE FROM C15_UNYO ")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" PG_ID = 'LU10' AND ")
            sql.AppendLine(" UNYO_KEY LIKE 'SIME_SYORI_%' AND ")
            sql.AppendLine(" UNYO_VAL = '" & gstrTanmatuName & "' AND ")
            sql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            ' A literal 0 is passed for the record count, so the number of deleted rows is not
            ' read.
            If gcnnMain.RunSql(sql.ToString, 0) < 0 Then
                rtnCd = "締切処理中の端末情報削除に失敗しました"
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            rtnCd = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod().ReflectedType.ToString & vbNewLine _
                    & st.GetMethod().Name
        Finally
            ' The message is shown in Finally, covering both a negative RunSql result and a caught
            ' exception.
            If rtnCd <> "" Then
                MessageBox.Show(rtnCd, C_GAMEN_NAME, MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "イベント"

    ''' <summary>
    ''' The warning is advisory only: it changes lblWarning and blocks nothing.
    ''' </summary>
    Private Sub txtSimeYmd_ValueChanged(sender As Object, e As EventArgs) Handles txtSimeYmd.ValueChanged
        Const ProcName As String = "txtSimeYmd_ValueChanged"
        Dim rtnCd As String = ""
        Try
            ' Blank, space-containing or non-8-character text clears the warning without parsing,
            ' so partial input never reaches the date conversion.
            If txtSimeYmd.Text.Trim = "" Then
                lblWarning.Text = ""
                Exit Sub
            End If

            If txtSimeYmd.Text.IndexOf(" "c) >= 0 Then
                lblWarning.Text = ""
                Exit Sub
            End If

            If txtSimeYmd.Text.Trim.Length <> 8 Then
                lblWarning.Text = ""
                Exit Sub
            End If

            ' The text is passed on only once it is exactly 8 non-space characters.
            Dim selDate As DateTime = Com06_ToDate(txtSimeYmd.Text.Trim(), False)
            ' Both comparisons are strict, so a date exactly 11 months from today gets no warning,
            ' while one 12 months ahead gets the first message and one 12 months back gets the
            ' second.
            If Today.AddMonths(11) < selDate Then
                lblWarning.Text = "指定された日付は本日より11か月以上先です"
            ElseIf selDate < Today.AddMonths(-11) Then
                lblWarning.Text = "指定された日付は本日より11か月以上前です"
            Else
                lblWarning.Text = ""
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            rtnCd = ex.Message & vbNewLine & vbNewLine _
                    & st.GetMethod().ReflectedType.ToString & vbNewLine _
                    & st.GetMethod().Name
        Finally
            If rtnCd <> "" Then
                MessageBox.Show(rtnCd, C_GAMEN_NAME, MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
