''' <summary>
''' Gathers the data for printing invoices for the customers listed in m_dtPrintOn, checks that
''' their closing is current, marks them as invoiced, and loads and saves the shared print settings.
''' m_dtPrintOn drives every step. GetData_Seiqsyo turns its SEQSK_CD column into a quoted code list
''' and runs a fixed chain of fetch helpers that fill m_dsFK26_Seqsyo, checking the progress form's
''' cancel button between steps. CheckSimeGoKousin validates the same rows against M32_TOKSK, and
''' the two UpdateFl functions set SEIQ_FL = 1 for each code inside one transaction that is rolled
''' back on failure. Joken.Initialize sets defaults and then calls ReadUnyo_Kyoyu, which overlays
''' the values that WriteUnyo_Kyoyu stored under "DL18". Every function returns 0 on success, or
''' -255 with a message in PO_ErrMsg.
''' </summary>
Module BillingPrintModule

#Region "構造体定義"

    ''' <summary>共有設定保持用構造体</summary>
    Public Structure Joken

        ''' <summary>対象年月</summary>
        Public SimeYmd As String
        ''' <summary>発行区分</summary>
        Public HakkoKbn As MDL_FK26_SEIQ.enmFk26HakkoKbn
        ''' <summary>発行日付</summary>
        Public HakkoYmd As String
        ''' <summary>並び順</summary>
        Public Sort As MDL_FK26_SEIQ.enmFk26Sort
        ''' <summary>前回締切後の売上のみチェック</summary>
        Public onlyPreSime As Boolean
        ''' <summary>WR連携済のみチェック</summary>
        Public WRRenkeiOnly As Boolean
        ''' <summary>事業所</summary>
        Public JigyouCd As String

        ''' <summary>印字設定：2)請求区分再計算</summary>
        Public injiKubunKisai As Boolean
        ''' <summary>印字設定：3)適格請求書発行事業者登録番号</summary>
        Public injiTaxInvoiceNo As Boolean
        ''' <summary>印字設定：4)入金明細</summary>
        Public injiNykMei As Boolean
        ''' <summary>印字設定：5)締切指定日付</summary>
        Public injiHakkoYmd As Boolean
        ''' <summary>請求先住所印字区分</summary>
        Public injiSeqskAdr As Boolean
        ''' <summary>印字設定：7)一括消費税繰越</summary>
        Public injiIkkatuKeizoku As Boolean
        ''' <summary>印字設定：8)一括消費税返却</summary>
        Public injiIkkatuHenkyaku As Boolean
        ''' <summary>現場別合計印字</summary>
        Public genbaBetu As Boolean
        ''' <summary>前回入金額が正しくない場合、合計請求額表示又は売上合計表示</summary>
        Public gokeiUriOnly As Boolean
        ''' <summary>附帯を請求に含める/含めない</summary>
        Public FuyoFukumu As Boolean
        ''' <summary>除外を請求に含める/含めない</summary>
        Public Jogai As MDL_FK26_SEIQ.enmFk26Jogai
        ''' <summary>数量0印字処理</summary>
        Public SurInjiDecZero As enmInjiDecimalZero
        ''' <summary>単価0印字処理</summary>
        Public TankaInjiDecZero As enmInjiDecimalZero

        '以下、DL18(請求書発行)追加項目
        ''' <summary>入金計上期間</summary>
        Public NyukinGrpKbn As String
        ''' <summary>
        ''' 合計請求書
        ''' <para>(1:0円を除く,0:印字しない)</para>
        ''' </summary>
        Public chkGokeiSeiqsyo As Boolean
        ''' <summary>範囲検索(開始請求先)</summary>
        Public SeqskCdFr As String
        ''' <summary>範囲検索(終了請求先)</summary>
        Public SeqskCdTo As String
        ''' <summary>請求先分類</summary>
        Public TokskBnrCd As String
        ''' <summary>請求書担当者CD</summary>
        Public TanCd As String

        ''' <summary>印字設定：請求書担当者名PDF印字区分</summary>
        Public injiTokskTanNm As Boolean

        ''' <summary>
        ''' Assigns every field of the structure. Fields with no meaningful default get "", the
        ''' print flags start False, and both zero-printing modes start as Space. ReadUnyo_Kyoyu
        ''' then overlays the stored settings.
        ''' </summary>
        Public Sub Initialize()
            SimeYmd = "" '初期値が無い項目
            HakkoKbn = enmFk26HakkoKbn.Yet
            HakkoYmd = ""
            Sort = enmFk26Sort.SeqskCd
            onlyPreSime = True
            WRRenkeiOnly = False
            ' The office starts as the login office only when the system setting
            ' gunyKNSK_INIT_JIGYOU equals LoginJigyou. Otherwise it is left empty, like the other
            ' fields with no default.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou 'ログイン事業所
            Else
                JigyouCd = "" '初期値が無い項目
            End If

            '印字設定
            injiKubunKisai = False
            injiTaxInvoiceNo = False
            injiNykMei = False
            injiHakkoYmd = False
            injiSeqskAdr = False
            injiIkkatuKeizoku = False
            injiIkkatuHenkyaku = False
            genbaBetu = False   '現場別合計印字
            gokeiUriOnly = False
            FuyoFukumu = False
            ' Jogai starts as None and stays None when the stored JOGAI value cannot be parsed as
            ' an integer, because ReadUnyo_Kyoyu swallows that error.
            Jogai = enmFk26Jogai.None

            ' Space is the fallback for both modes when the stored text cannot be converted to the
            ' enum.
            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space

            ' ReadUnyo_Kyoyu assigns into m_Joken rather than into Me, so the stored settings
            ' reach this structure only when Initialize is called on m_Joken itself. It must run
            ' after the defaults above so that the stored values win.
            ReadUnyo_Kyoyu() '運用情報の読み込み

            'DL18追加項目
            NyukinGrpKbn = "" ''初期値が無い項目
            ' chkGokeiSeiqsyo and injiTokskTanNm start True, unlike the print flags above.
            ' ReadUnyo_Kyoyu touches none of the fields set from here on, so these defaults are
            ' what callers see after Initialize.
            chkGokeiSeiqsyo = True
            SeqskCdFr = "" ''初期値が無い項目
            SeqskCdTo = "" ''初期値が無い項目
            TokskBnrCd = "" ''初期値が無い項目
            TanCd = "" ''初期値が無い項目
            injiTokskTanNm = True
        End Sub
    End Structure

    ''' <summary>数量単価での在ゼロ印字区分用</summary>
    Public Enum enmInjiDecimalZero
        ''' <summary>なし</summary>
        Nasi = 0
        ''' <summary>0</summary>
        Zero = 1
        ''' <summary>空白</summary>
        Space = 2
    End Enum

    ''' <summary>帳票用並び順（年月除く）</summary>
    Public Enum enmKoSort
        ''' <summary>年月、請求先</summary>
        TokskYmd = 0
        ''' <summary>請求先、年月</summary>
        YmdToksk = 1
    End Enum

#End Region


#Region "変数"

    ''' <summary>印刷対象情報</summary>
    Public m_dtPrintOn As DataTable

#End Region

#Region "請求書情報取得"
    ''' <summary>請求書情報取得</summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Public Function GetData_Seiqsyo(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result on every early exit, whether a helper fails or the user cancels.
        ' Only reaching the end sets 0.
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Builds the inner part of a SQL IN list: codes are joined with "','" and single
            ' quotes inside them are doubled, and the helpers wrap the result as IN ('...'). For
            ' codes A01 and B'2 the text is A01','B''2, giving IN ('A01','B''2').
            Dim strCsvSeqskCd As String = ""
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strCsvSeqskCd = CStr(m_dtPrintOn.Rows(i)("SEQSK_CD")).Trim.Replace("'", "''")
                Else
                    strCsvSeqskCd = strCsvSeqskCd & "','" & CStr(m_dtPrintOn.Rows(i)("SEQSK_CD")).Replace("'", "''")
                End If
            Next

            ' The first argument, 5, equals the number of CountUp(0) calls made below, one after
            ' each fetch stage.
            m_frmSyori.SetBarValue(5, 0, 0)

            '請求先情報等データ取得
            If GetData_Seiqsyo_SeqInfo(strCsvSeqskCd, PO_ErrMsg) < 0 Then GoTo Err_Exit
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a pending click on its cancel button before
            ' CancelClicked is checked. Cancelling returns -255 with a cancel message, and any
            ' tables already filled stay in m_dsFK26_Seqsyo.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            '請求情報取得（売上）
            If GetData_Seiqsyo_Uriage(strCsvSeqskCd, False, PO_ErrMsg) < 0 Then GoTo Err_Exit
            '請求情報取得（売上以外）
            If GetData_Seiqsyo_Uriage(strCsvSeqskCd, True, PO_ErrMsg) < 0 Then GoTo Err_Exit
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            '請求情報取得（請求税）
            If GetData_Seiqsyo_SeiqZei(strCsvSeqskCd, PO_ErrMsg) < 0 Then GoTo Err_Exit
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            '休動期間取得
            If GetData_M35_GENBA_IDLE_KIKAN(strCsvSeqskCd, m_Joken.SimeYmd, PO_ErrMsg) < 0 Then GoTo Err_Exit
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            '入金情報取得
            If m_Joken.injiNykMei = True Then
                '印字対象の場合のみ入金情報を取得する
                If GetData_Seiqsyo_Nyukin(strCsvSeqskCd, PO_ErrMsg) < 0 Then GoTo Err_Exit
            Else
                '印字対象で無い場合は入金情報を取得しない
                Try
                    ' When the option is off, any previous SeqNyukin table is replaced by an empty
                    ' one, so the data set holds a SeqNyukin table with no rows from an earlier
                    ' run. Remove throws when the table does not exist, and that error is ignored.
                    m_dsFK26_Seqsyo.Tables.Remove("SeqNyukin")
                Catch ex As Exception
                End Try
                m_dsFK26_Seqsyo.Tables.Add(New DataTable("SeqNyukin"))
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Err_Exit
            End If

            ' Reached only when every stage succeeded and no cancel was seen.
            ret = 0

        Catch ex As Exception
            ' GetFrame(0) of a trace taken here is this function's own frame, so the message names
            ' this module's type and GetData_Seiqsyo alongside the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
' Cancels and helper failures jump here past the Catch, keeping their own message and the -255
' result.
Err_Exit:
        Return ret
    End Function


    ''' <summary>請求先情報（ヘッダ用)取得関数</summary>
    ''' <param name="PI_CSV_SeqskCd">対象請求先（カンマ区切り）</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function GetData_Seiqsyo_SeqInfo(ByVal PI_CSV_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim sbSql As New System.Text.StringBuilder
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            ' Selects, for each matched customer: its name, title and address; the company's name,
            ' contact numbers and invoice registration number; the office name and print texts; up
            ' to four bank accounts; and the name of the representative in EIG_TNT_CD.
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" SQ.TOKSK_CD AS SEQSK_CD, ")
            sbSql.AppendLine(" SQ.TOKSK_NM1 AS SEQSK_NM1, ")
            sbSql.AppendLine(" SQ.TOKSK_NM2 AS SEQSK_NM2, ")
            sbSql.AppendLine(" SQ.TOKSK_RM AS SEQSK_RM, ")
            sbSql.AppendLine(" SQ.KEISYO_NM AS SEQSK_KEISYO_NM, ")
            sbSql.AppendLine(" SQ.POST_NO AS SEQSK_POST_NO, ")
            sbSql.AppendLine(" SQ.ADR1 AS SEQSK_ADR1, ")
            sbSql.AppendLine(" SQ.ADR2 AS SEQSK_ADR2, ")

            sbSql.AppendLine(" CO.KAISYA_NM AS KAISYA_NM, ")
            sbSql.AppendLine(" CO.POST_NO AS KAISYA_POST_NO, ")
            sbSql.AppendLine(" CO.ADR1 AS KAISYA_ADR1, ")
            sbSql.AppendLine(" CO.ADR2 AS KAISYA_ADR2, ")
            sbSql.AppendLine(" CO.TELNO AS KAISYA_TELNO, ")
            sbSql.AppendLine(" CO.FAXNO AS KAISYA_FAXNO, ")
            ' IsNull turns NULL into '', so columns from the LEFT JOINs, and a company with no
            ' registration number, read as empty text.
            sbSql.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")

            sbSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            sbSql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            sbSql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            sbSql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")

            ' Produces three columns per account slot, numbered 1 to 4. For i = 2 it adds
            ' KZ2.KOZA_NM AS KOZA_NM_2, KZ2.KOZA_SYU AS KOZA_SYU_2 and KZ2.KOZA_NO AS KOZA_NO_2.
            ' Every line ends with a comma because TAN_NM below closes the list.
            For i As Integer = 1 To 4
                sbSql.AppendLine(" IsNull(KZ" & i & ".KOZA_NM, '') AS KOZA_NM_" & i & ", ")
                sbSql.AppendLine(" IsNull(KZ" & i & ".KOZA_SYU, '') AS KOZA_SYU_" & i & ", ")
                sbSql.AppendLine(" IsNull(KZ" & i & ".KOZA_NO, '') AS KOZA_NO_" & i & ", ")
            Next

            sbSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM ")

            sbSql.AppendLine("FROM ")

            sbSql.AppendLine(" M32_TOKSK AS SQ ")

            ' The company row is joined on gstrKaiCd alone, with no link to the customer, so its
            ' columns are repeated on every customer row. If no such company exists, the INNER
            ' JOIN returns no rows at all.
            sbSql.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = SQ.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Each alias KZ1 to KZ4 joins the account code held in the office's matching KOZA_CD_n
            ' column. An empty slot or a missing office just yields NULLs, which IsNull above
            ' turns into ''.
            For i As Integer = 1 To 4
                sbSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ" & i & " ON KZ" & i & ".KOZA_CD = JG.KOZA_CD_" & i & " AND KZ" & i & ".KAISYA_CD = '" & gstrKaiCd & "' ")
            Next

            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = SQ.EIG_TNT_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine("WHERE ")

            ' Each condition line ends in AND so that the optional WR filter can be inserted
            ' before the company condition that closes the WHERE clause.
            sbSql.AppendLine(" (SQ.TOKSK_CD IN ('" & PI_CSV_SeqskCd & "')) AND  ")
            'WR連携済のみチェック時
            If m_Joken.WRRenkeiOnly Then
                sbSql.AppendLine(" SQ.WR_USER_NAME <> '' AND ")
                sbSql.AppendLine(" SQ.WR_USER_NAME <> '9' AND ")
            End If
            sbSql.AppendLine(" SQ.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ORDER BY SQ.TOKSK_CD ASC ")

            'データ取得
            Try
                ' Any SeqInfo table from an earlier call is removed first so that an earlier table
                ' is not reused. Remove throws when no such table exists, and that error is
                ' ignored.
                m_dsFK26_Seqsyo.Tables.Remove("SeqInfo")
            Catch ex As Exception
            End Try

            ' Only Ok counts as success here. Unlike in CheckSimeGoKousin, an Inv result is also
            ' reported as a read failure.
            If gcnnMain.ExecuteAdapter(sbSql.ToString, m_dsFK26_Seqsyo, "SeqInfo") <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "請求先情報等のデータ読み込みに失敗しました"
                GoTo Err_Exit
            End If

            ret = 0

Err_Exit:

        Catch ex As Exception
            ' Frame 0 here names GetData_Seiqsyo_SeqInfo itself.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' M32_TOKSK.SEIQ_FL更新処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Public Function UpdateFl_SEIQ_FL(ByRef PO_ErrMsg As String) As Integer

        Dim sbSql As New System.Text.StringBuilder
        Dim rtn As Com01Def.Com01Err
        Dim ret As Integer = -255
        ' blnTran tracks whether this function has an open transaction, so the Finally block rolls
        ' back only a transaction it began and has not committed.
        Dim blnTran As Boolean = False

        Try
            PO_ErrMsg = ""

            '更新系トランザクションの開始(DB参照のみの場合、呼び出し不要)
            rtn = gcnnMain.BeginTrans()
            If rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Err_Exit
            End If
            blnTran = True  'トランザクション中

            ' Every printed customer is checked and flagged inside the same transaction, so the
            ' first failure rolls back the flags already set for earlier customers.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                Dim strSeqskCd As String = CStr(m_dtPrintOn.Rows(i)("SEQSK_CD"))

                '請求先マスタ：排他制御
                sbSql.Length = 0
                ' Reading CNTER acts as the lock check. LockErr means another terminal holds the
                ' customer, Inv means the row has been deleted, and any other non-Ok result is a
                ' lock failure. Each of these ends the loop with -255.
                sbSql.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE SEQSK_CD = '" & strSeqskCd.Replace("'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim ds As New DataSet()
                rtn = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "")
                Select Case rtn
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（請求先コード= " & strSeqskCd & "）"
                        GoTo Err_Exit
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                        '他の端末または他の処理により削除されている
                        PO_ErrMsg = "他の端末または他の処理により削除されています（請求先コード= " & strSeqskCd & "）"
                        GoTo Err_Exit
                    Case Else
                        PO_ErrMsg = "得意先マスタのロックに失敗しました（請求先コード= " & strSeqskCd & "）"
                        GoTo Err_Exit
                End Select
                ds.Dispose()
                ds = Nothing

                '請求書発行フラグの更新
                sbSql.Length = 0
                ' The update matches the same SEQSK_CD and company as the lock query above. Any
                ' result other than Ok stops the loop before the next customer.
                sbSql.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE SEQSK_CD = '" & strSeqskCd.Replace("'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                rtn = gcnnMain.RunSql(sbSql.ToString(), 0)
                If rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    GoTo Err_Exit
                End If
            Next

            ' blnTran is cleared right after Commit so that the Finally block does not roll back
            ' the committed work.
            gcnnMain.Commit()
            blnTran = False
            ret = 0

            '終了時処理
Err_Exit:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally runs on every exit path, including GoTo jumps and exceptions, so a failure
            ' after BeginTrans always reaches RollBack.
            If ret <> 0 And blnTran Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 締切後更新チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Public Function CheckSimeGoKousin(ByRef PO_ErrMsg As String) As Integer

        Dim ds As New DataSet
        Dim sbSql As New System.Text.StringBuilder
        Dim rtn As Com01Def.Com01Err
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Runs three checks in order and stops at the first one that fails. First, no
            ' customer's SEIQ_SIM_YMD may sort below the value Com06_DDto99 derives from SimeYmd.
            ' Second, no customer may have SIME_GO_HENKO_FL = 1 for that closing. Third, each
            ' customer's SIME_TIME must still equal the value held in m_dtPrintOn.
            Dim lsError As New List(Of String)
            ' csvSeqsk becomes a fully quoted list. It starts with a single quote, each code is
            ' appended with a closing quote, and later codes are preceded by ",'". For A01 and B02
            ' it grows "'" → "'A01'" → "'A01','" → "'A01','B02'".
            Dim csvSeqsk As String = "'"
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                ' The comparison is on text, so it depends on both values having the same
                ' fixed-width form. A customer whose SEIQ_SIM_YMD sorts before the derived value
                ' is collected as not yet closed.
                If Com06_DDto99(m_Joken.SimeYmd) > CStr(m_dtPrintOn.Rows(i)("SEIQ_SIM_YMD")) Then
                    lsError.Add(CStr(m_dtPrintOn.Rows(i)("SEQSK_CD")).Trim() & " " & CStr(m_dtPrintOn.Rows(i)("SEQSK_NM1")).Trim() & CStr(m_dtPrintOn.Rows(i)("SEQSK_NM2")).Trim())
                End If

                If i <> 0 Then
                    csvSeqsk = csvSeqsk & ",'"
                End If
                csvSeqsk = csvSeqsk & CStr(m_dtPrintOn.Rows(i)("SEQSK_CD")).Replace("'", "''") & "'"
            Next

            ' The whole loop finishes before anything is reported, so every failing customer is
            ' known. With 3 of them the message lists all 3, while 10 or more (Count > 9) get only
            ' a general message.
            If lsError.Count > 0 Then
                If lsError.Count > 9 Then
                    '10件以上あればそれ以上の表示はしない
                    PO_ErrMsg = "【" & Com06_DayFmt(m_Joken.SimeYmd) & "】の締切処理を行っていない請求先が10件以上あります" & vbCrLf &
                        "再度締切処理を行ってから請求書を発行してください"
                    GoTo Err_Exit
                Else
                    PO_ErrMsg = "【" & Com06_DayFmt(m_Joken.SimeYmd) & "】の締切処理を行っていない請求先があります" & vbCrLf &
                        "以下の請求先の締切処理を再度行ってから請求書を発行してください" & vbCrLf & vbCrLf
                    For i As Integer = 0 To lsError.Count - 1
                        PO_ErrMsg = PO_ErrMsg & lsError(i) & vbCrLf
                    Next
                    GoTo Err_Exit
                End If
            End If

            '締切後更新があるかチェック
            sbSql.Length = 0
            ' Joins each listed customer whose SEIQ_SIM_YMD equals the derived value with the
            ' highest SIME_GO_HENKO_FL among the M32_TOKSK rows that share its SEQSK_CD. The first
            ' subquery filters by TOKSK_CD and the second by SEQSK_CD, both against the same list.
            sbSql.AppendLine("SELECT SQ.*, SIMEGO.SIME_GO_HENKO_FL FROM  ")
            sbSql.AppendLine("(SELECT ")
            sbSql.AppendLine(" SEQSK_CD, TOKSK_NM1, TOKSK_NM2, ")
            ' Style 121 renders SIME_TIME as yyyy-mm-dd hh:mi:ss.mmm text. The later comparison
            ' with m_dtPrintOn's SIME_TIME is an exact string match, so that side must hold the
            ' same format.
            sbSql.AppendLine(" CONVERT(VARCHAR,SIME_TIME, 121) AS SIME_TIME ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" M32_TOKSK ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" SEIQ_SIM_YMD = '" & Com06_DDto99(m_Joken.SimeYmd) & "' AND ")
            sbSql.AppendLine(" TOKSK_CD IN (" & csvSeqsk & ") AND ")
            sbSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" ) AS SQ ")
            sbSql.AppendLine("INNER JOIN ")
            sbSql.AppendLine("(SELECT ")
            sbSql.AppendLine(" SEQSK_CD, ")
            sbSql.AppendLine(" MAX(SIME_GO_HENKO_FL) AS SIME_GO_HENKO_FL ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" M32_TOKSK ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" SEIQ_SIM_YMD = '" & Com06_DDto99(m_Joken.SimeYmd) & "' AND ")
            sbSql.AppendLine(" SEQSK_CD IN (" & csvSeqsk & ") AND ")
            sbSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" GROUP BY SEQSK_CD ")

            sbSql.AppendLine(" ) AS SIMEGO ON ")
            sbSql.AppendLine(" SIMEGO.SEQSK_CD = SQ.SEQSK_CD ")

            rtn = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "")

            Select Case rtn
                ' Inv is accepted together with Ok, and the checks below run against the returned
                ' table. Only other results count as a failed check.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    Dim foundRows() As DataRow
                    foundRows = ds.Tables(0).Select("SIME_GO_HENKO_FL = 1")
                    ' Any customer with a flag of 1 fails the check. As above, up to 9 are listed
                    ' by code and name, and 10 or more get only the general message.
                    If foundRows.Length > 0 Then
                        '締切後更新を行っている請求先あり
                        If foundRows.Length > 9 Then
                            PO_ErrMsg = "最終締切後に伝票更新している請求先が10件以上あります" & vbCrLf &
                                "再度締切処理を行ってから請求書を発行してください"
                            GoTo Err_Exit
                        Else
                            PO_ErrMsg = "最終締切後に伝票更新している請求先があります" & vbCrLf &
                                "以下の請求先の締切処理を再度行ってから請求書を発行してください" & vbCrLf & vbCrLf
                            For Each r As DataRow In foundRows
                                PO_ErrMsg = PO_ErrMsg & CStr(r("SEQSK_CD")).Trim() & " " & CStr(r("TOKSK_NM1")).Trim() & CStr(r("TOKSK_NM2")).Trim() & vbCrLf
                            Next
                            GoTo Err_Exit
                        End If
                    Else
                        '締切時刻が異なる場合は伝票更新されている可能性が高い
                        For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                            Dim dr() As DataRow
                            dr = ds.Tables(0).Select("SEQSK_CD = '" & CStr(m_dtPrintOn.Rows(i)("SEQSK_CD")) & "'")

                            ' Customers absent from the query result, for example because their
                            ' SEIQ_SIM_YMD differs from the derived value, are not compared.
                            If dr.Length = 0 Then
                                Continue For
                            End If

                            If CStr(m_dtPrintOn.Rows(i)("SIME_TIME")) <> CStr(dr(0)("SIME_TIME")) Then

                                PO_ErrMsg = CStr(dr(0)("TOKSK_NM1")).Trim() & CStr(dr(0)("TOKSK_NM2")).Trim() & vbCrLf &
                                    "は検索後に締切処理が行われています。再度検索を行ってください"
                                GoTo Err_Exit

                            End If

                        Next
                        ' 0 is set only on this path. Every error branch above keeps the default
                        ' -255.
                        ret = 0
                    End If
                Case Else
                    PO_ErrMsg = "締切後更新チェックに失敗しました"
                    GoTo Err_Exit
            End Select

            '終了時処理
Err_Exit:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' ds is disposed on every exit, including the GoTo jumps and exceptions, and errors
            ' during disposal are ignored.
            If ds IsNot Nothing Then
                Try
                    ds.Dispose()
                Catch ex As Exception
                End Try
            End If

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' M32_TOKSK.SEIQ_FL更新処理【WR連携】
    ''' </summary>
    ''' <param name="PI_SeqskCd">連携させる請求先CSV</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Public Function UpdateFl_SEIQ_FL_WRUpload(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim sbSql As New System.Text.StringBuilder
        Dim rtn As Com01Def.Com01Err
        Dim ret As Integer = -255
        ' Same role as in UpdateFl_SEIQ_FL: the Finally block rolls back only an open, uncommitted
        ' transaction begun here.
        Dim blnTran As Boolean = False

        Try
            PO_ErrMsg = ""

            '更新系トランザクションの開始(DB参照のみの場合、呼び出し不要)
            rtn = gcnnMain.BeginTrans()
            If rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Err_Exit
            End If

            blnTran = True  'トランザクション中

            Dim seqskCd() As String
            ' The codes come from the PI_SeqskCd text rather than m_dtPrintOn and are split on ","
            ' without trimming or unquoting. "A01,B02" gives A01 and B02, while "A01, B02" gives "
            ' B02" as the second code.
            seqskCd = Split(PI_SeqskCd, ",")

            For i As Integer = 0 To seqskCd.Length - 1

                Dim strSeqskCd As String = CStr(seqskCd(i))

                '請求先マスタ：排他制御
                sbSql.Length = 0
                ' Unlike in UpdateFl_SEIQ_FL, both the lock query and the update match TOKSK_CD.
                ' The same lock results end the loop with -255.
                sbSql.AppendLine("SELECT CNTER FROM M32_TOKSK WHERE TOKSK_CD = '" & strSeqskCd.Replace("'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim ds As New DataSet()
                rtn = gcnnMain.ExecuteAdapter(sbSql.ToString, ds, "")
                Select Case rtn
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（得意先コード= " & strSeqskCd & "）"
                        GoTo Err_Exit
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.Inv
                        '他の端末または他の処理により削除されている
                        PO_ErrMsg = "他の端末または他の処理により削除されています（得意先コード= " & strSeqskCd & "）"
                        GoTo Err_Exit
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（得意先コード= " & strSeqskCd & "）"
                        GoTo Err_Exit
                End Select
                ds.Dispose()
                ds = Nothing

                '請求書発行フラグの更新
                sbSql.Length = 0
                sbSql.AppendLine("UPDATE M32_TOKSK SET SEIQ_FL = 1 WHERE TOKSK_CD = '" & strSeqskCd.Replace("'", "''") & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
                rtn = gcnnMain.RunSql(sbSql.ToString(), 0)
                If rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "請求書発行フラグの更新に失敗しました"
                    GoTo Err_Exit
                End If
            Next

            ' One commit covers all codes, so they are flagged together. Clearing blnTran keeps
            ' the Finally block from rolling the work back.
            gcnnMain.Commit()
            blnTran = False
            ret = 0

            '終了時処理
Err_Exit:

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ret <> 0 And blnTran Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try

        Return ret
    End Function
#End Region

#Region "運用情報"

#Region "共有設定"

    ''' <summary>共有設定項目の読み込み</summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim errNo As String = ""

        Try
            ' tmp is reset to "" before each following read, so a value from the previous key
            ' cannot carry over to the next one.
            Dim tmp As String = ""

            '印字設定：簡易請求書の利用
            FK01_GetUnyoInfoOne("DL18", "", "INJI_KUBUN_KISAI", tmp, errNo, "", "", "")
            ' INJI_KUBUN_KISAI and INJI_TAXINVOICE_NO are turned on by any text other than "0".
            ' The later flags work the other way round and are on only for exactly "1".
            If tmp = "0" Then
                m_Joken.injiKubunKisai = False
            Else
                m_Joken.injiKubunKisai = True
            End If
            tmp = ""
            '印字設定：適格請求書発行事業者登録番号
            FK01_GetUnyoInfoOne("DL18", "", "INJI_TAXINVOICE_NO", tmp, errNo, "", "", "")
            If tmp = "0" Then
                m_Joken.injiTaxInvoiceNo = False
            Else
                m_Joken.injiTaxInvoiceNo = True
            End If
            tmp = ""
            '入金明細
            FK01_GetUnyoInfoOne("DL18", "", "INJI_NYK_MEI", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.injiNykMei = True
            Else
                m_Joken.injiNykMei = False
            End If
            tmp = ""
            '印字設定：発行年月日請求先住所
            FK01_GetUnyoInfoOne("DL18", "", "INJI_HAKKO_YMD", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.injiHakkoYmd = True
            Else
                m_Joken.injiHakkoYmd = False
            End If
            tmp = ""
            ' INJI_SEQSK_ADR is read right after INJI_HAKKO_YMD and follows the same "1"-only
            ' rule.
            FK01_GetUnyoInfoOne("DL18", "", "INJI_SEQSK_ADR", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.injiSeqskAdr = True
            Else
                m_Joken.injiSeqskAdr = False
            End If
            tmp = ""
            '印字設定：一括消費税繰越・返却
            FK01_GetUnyoInfoOne("DL18", "", "INJI_IKKATU_KEIZOKU", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.injiIkkatuKeizoku = True
            Else
                m_Joken.injiIkkatuKeizoku = False
            End If
            tmp = ""
            FK01_GetUnyoInfoOne("DL18", "", "INJI_IKKATU_HENKYAKU", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.injiIkkatuHenkyaku = True
            Else
                m_Joken.injiIkkatuHenkyaku = False
            End If
            tmp = ""

            FK01_GetUnyoInfoOne("DL18", "", "GENBA_BETU", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.genbaBetu = True
            Else
                m_Joken.genbaBetu = False
            End If
            tmp = ""
            FK01_GetUnyoInfoOne("DL18", "", "GOKEI_URI_ONLY", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.gokeiUriOnly = True
            Else
                m_Joken.gokeiUriOnly = False
            End If
            tmp = ""

            FK01_GetUnyoInfoOne("DL18", "", "FUYO_FUKUMU", tmp, errNo, "", "", "")
            If tmp = "1" Then
                m_Joken.FuyoFukumu = True
            Else
                m_Joken.FuyoFukumu = False
            End If
            tmp = ""

            FK01_GetUnyoInfoOne("DL18", "", "JOGAI", tmp, errNo, "", "", "")
            Try
                Dim n As Integer = 0
                ' Integer.Parse throws on text that is not a whole number, and the inner Catch
                ' then leaves Jogai at its previous value. A parsed number is cast to enmFk26Jogai
                ' without a range check.
                n = Integer.Parse(tmp)
                m_Joken.Jogai = CType(n, MDL_FK26_SEIQ.enmFk26Jogai)
            Catch ex As Exception
            End Try
            tmp = ""

            FK01_GetUnyoInfoOne("DL18", "", "SUR_INJI_DEC_ZERO", tmp, errNo, "", "", "")
            Try
                ' CType converts the text through its numeric value, so "0", "1" and "2" map to
                ' Nasi, Zero and Space. Non-numeric text throws, and the previous mode is kept.
                m_Joken.SurInjiDecZero = CType(tmp, enmInjiDecimalZero)
            Catch ex As Exception
            End Try
            tmp = ""
            FK01_GetUnyoInfoOne("DL18", "", "TANKA_INJI_DEC_ZERO", tmp, errNo, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CType(tmp, enmInjiDecimalZero)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            'エラーでも処理とめず、初期値の状態で利用してもらう
        End Try

    End Sub

    ''' <summary>共有設定項目の書き込み</summary>
    Public Sub WriteUnyo_Kyoyu()

        Dim errNo As String = ""

        Try
            ' Each Boolean is saved as "1" or "0" under "DL18", using the keys that ReadUnyo_Kyoyu
            ' reads. Any exception stops the remaining writes silently, so keys written before the
            ' failure hold new values and the rest keep their old ones.
            If m_Joken.injiKubunKisai = True Then
                FK01_WriteUnyoInfo("DL18", "", "INJI_KUBUN_KISAI", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_KUBUN_KISAI", "0", errNo, True, True, "", "", "", "")
            End If
            If m_Joken.injiTaxInvoiceNo = True Then
                '印字設定：適格請求書発行事業者登録番号
                FK01_WriteUnyoInfo("DL18", "", "INJI_TAXINVOICE_NO", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_TAXINVOICE_NO", "0", errNo, True, True, "", "", "", "")
            End If

            If m_Joken.injiNykMei = True Then
                FK01_WriteUnyoInfo("DL18", "", "INJI_NYK_MEI", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_NYK_MEI", "0", errNo, True, True, "", "", "", "")
            End If


            If m_Joken.injiHakkoYmd = True Then
                FK01_WriteUnyoInfo("DL18", "", "INJI_HAKKO_YMD", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_HAKKO_YMD", "0", errNo, True, True, "", "", "", "")
            End If

            If m_Joken.injiSeqskAdr = True Then
                FK01_WriteUnyoInfo("DL18", "", "INJI_SEQSK_ADR", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_SEQSK_ADR", "0", errNo, True, True, "", "", "", "")
            End If


            If m_Joken.injiIkkatuKeizoku = True Then
                FK01_WriteUnyoInfo("DL18", "", "INJI_IKKATU_KEIZOKU", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_IKKATU_KEIZOKU", "0", errNo, True, True, "", "", "", "")
            End If

            If m_Joken.injiIkkatuHenkyaku = True Then
                FK01_WriteUnyoInfo("DL18", "", "INJI_IKKATU_HENKYAKU", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "INJI_IKKATU_HENKYAKU", "0", errNo, True, True, "", "", "", "")
            End If

            If m_Joken.genbaBetu = True Then
                FK01_WriteUnyoInfo("DL18", "", "GENBA_BETU", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "GENBA_BETU", "0", errNo, True, True, "", "", "", "")
            End If

            If m_Joken.gokeiUriOnly = True Then
                FK01_WriteUnyoInfo("DL18", "", "GOKEI_URI_ONLY", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "GOKEI_URI_ONLY", "0", errNo, True, True, "", "", "", "")
            End If

            If m_Joken.FuyoFukumu = True Then
                FK01_WriteUnyoInfo("DL18", "", "FUYO_FUKUMU", "1", errNo, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL18", "", "FUYO_FUKUMU", "0", errNo, True, True, "", "", "", "")
            End If

            ' Enum values are saved as their integer text, so Space becomes "2", which is the form
            ' ReadUnyo_Kyoyu parses back.
            FK01_WriteUnyoInfo("DL18", "", "JOGAI", CStr(CInt(m_Joken.Jogai)), errNo, True, True, "", "", "", "")

            FK01_WriteUnyoInfo("DL18", "", "SUR_INJI_DEC_ZERO", CType(m_Joken.SurInjiDecZero, Integer).ToString(), errNo, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL18", "", "TANKA_INJI_DEC_ZERO", CType(m_Joken.TankaInjiDecZero, Integer).ToString(), errNo, True, True, "", "", "", "")
        Catch ex As Exception
        End Try
    End Sub

#End Region


#End Region

End Module
