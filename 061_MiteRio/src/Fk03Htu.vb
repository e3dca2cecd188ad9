' Builds a purchase-order picker dialog and the SQL behind it, which reads D21_HTU_HD and
' optionally its log table DR21_HTU_HD_LOG. ShowSansyo creates one FRM_FK03_HTU, reuses it while
' it lives, and reads the user's choice back from the shared m_SansyoInfo after the dialog closes.
' EndSansyo must run before the caller ends, because it is what closes and releases that form.
' MakeSqlRead_FK03Htu takes all of its input from the shared m_JokenFk03Htu, so every caller fills
' that structure first. GetOneDenpyoWithLog and GetDenpyoLstWithLog reset it, run the query
' through gcnnMain and turn each row into a gtypFK03Htu with SetToStruct.
Option Strict On
Option Explicit On

Imports System.Text
Imports MiteRio.FK03Htu

''' <summary>
''' 発注選択リスト
''' </summary>
Public Module FK03Htu

    '''=========================================================================================
    ''' <summary>モジュール名</summary>
    Private Const C_MODULE_NAME As String = "FK03Htu"
    '''=========================================================================================

    ''' <summary>発注 検索・選択 Formオブジェクト</summary>
    Public m_SansyoForm As FRM_FK03_HTU

    ''' <summary>発注 検索・選択 用構造体</summary>
    Public m_SansyoInfo As gtypFK03HtuInfo


    ''' <summary>発注 検索・選択 前検索条件</summary>
    Public m_JokenFk03Htu As gtypFK03Htu_Joken


    ''' <summary>
    ''' 検索、選択処理を行う
    ''' </summary>
    ''' <param name="PI_OwnerForm">表示マスターForm</param>
    ''' <param name="PO_SelLst">選択された発注リスト</param>
    ''' <param name="PI_InitialCond_NyuukaFl">検索条件初期値(入荷状態)</param>
    ''' <param name="PI_InitialCond_HtuState">検索条件初期値(発注状態)</param>
    ''' <param name="PI_CanMultiSelect">複数選択可の場合は True (省略可。省略時は False)</param>
    ''' <param name="PI_CanUseDenpyoHyouji">伝票表示の場合は True (省略可。省略時は False)</param>
    ''' <param name="PI_InitialCond_LogData">検索条件(履歴データ範囲)</param>
    ''' <returns>0:正常終了、0以外:エラー理由</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form _
                                    , ByRef PO_SelLst As List(Of gtypFK03Htu) _
                                    , Optional PI_InitialCond_NyuukaFl As genmFK03InitialCond_NyuukaFl = genmFK03InitialCond_NyuukaFl.Any _
                                    , Optional PI_InitialCond_HtuState As Integer = genmFK03HtuStateBit.Any _
                                    , Optional ByVal PI_CanMultiSelect As Boolean = False _
                                    , Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False _
                                    , Optional ByVal PI_InitialCond_LogData As genmFK03HtuInitialCond_LogData = genmFK03HtuInitialCond_LogData.OutOfUse _
                                    ) As Integer

        Dim strErrMsg As String = ""
        ' -255 means "not finished"; the Finally block treats any negative value as a reason to
        ' throw the form away, so an abort or an exception leaves m_SansyoForm Nothing and the
        ' next call builds a fresh one.
        Dim L_Result As Integer = -255

        Try

            strErrMsg = ""

            ' Both the caller's list and the shared info are reset, so a leftover selection from
            ' an earlier call can never be returned when the user picks nothing this time.
            PO_SelLst.Clear()
            m_SansyoInfo.Initialize()

            ' The form is built only when none exists, so the optional initial conditions take
            ' effect only on the first call after the form is created or released; on later calls,
            ' while the form lives, those arguments are ignored.
            If m_SansyoForm Is Nothing Then
                Dim uInitialCofig As gtypFK03HtuInitialCond
                With uInitialCofig
                    .Default_NyuukaFl = PI_InitialCond_NyuukaFl
                    .Default_HtuState = PI_InitialCond_HtuState
                    .CanMultiSelect = PI_CanMultiSelect
                    .CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                    .Default_LogData = PI_InitialCond_LogData
                End With
                m_SansyoForm = New FRM_FK03_HTU(uInitialCofig)

                ' The constructor can set DialogResult to Abort. Exit Try then skips the dialog
                ' with L_Result still -255, which makes the Finally block dispose the form.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    'フォームロード時に中断要求がかかった場合.
                    Exit Try
                End If

            End If

            ' Modal: execution resumes here only after the dialog is hidden or closed, and only
            ' then is m_SansyoInfo read.
            m_SansyoForm.ShowDialog(PI_OwnerForm)

            If m_SansyoInfo.IsSelected Then
                ' PO_SelLst is ByRef, so the caller's variable now points at the list held in
                ' m_SansyoInfo. The next call's Initialize creates a new list rather than clearing
                ' this one, so the list the caller received is left as it was.
                PO_SelLst = m_SansyoInfo.SelLst
                L_Result = 0
            Else
                ' 100 is the "nothing chosen" result, kept positive so the form survives for
                ' reuse; only negative values release it.
                L_Result = 100
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If L_Result < 0 Then
                ' m_SansyoForm may still be Nothing here, for example when the exception came
                ' before construction; the inner Try swallows the failure from calling Dispose on
                ' Nothing.
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch exF As Exception
                    'のみ込み
                End Try
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return L_Result

    End Function


    ''' <summary>
    ''' 呼び出し元の終了直前に必ず呼ぶこと
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndSansyo()

        Try
            If m_SansyoForm IsNot Nothing Then

                ' The flag is raised before Close, so it is already True during any closing
                ' handling the form performs. Setting the field to Nothing afterwards makes the
                ' next ShowSansyo build a new form.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing

            End If

        Catch ex As Exception
            'ここでのエラーはのみ込み
        End Try

    End Sub


    ''' <summary>
    ''' 発注単一データ取得
    ''' </summary>
    ''' <param name="PI_DataNo">取得対象のSEQ番号</param>
    ''' <param name="PO_Struct">取得結果</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:エラー理由</returns>
    ''' <remarks>(発注履歴データ含)</remarks>
    Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer _
                        , ByRef PO_Struct As gtypFK03Htu _
                        , ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255

        Dim strSql As String
        Dim rtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '検索条件にデータSEQ番号を設定する
            m_JokenFk03Htu.Initialize()
            ' The shared condition is overwritten here, so any conditions stored in m_JokenFk03Htu
            ' for the dialog are lost after this call. Setting from and to to the same SEQ gives
            ' an exact match. LogData_Include makes the query also search the log table, and topN
            ' stays True from Initialize.
            m_JokenFk03Htu.HDATA_NO_from = CStr(PI_DataNo)
            m_JokenFk03Htu.HDATA_NO_to = CStr(PI_DataNo)
            m_JokenFk03Htu.LogData_Include = True

            strSql = ""
            If MakeSqlRead_FK03Htu(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ds = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSql, ds, "")
            If CInt(rtn) <> 0 Then
                ' Com01Err.Inv yields 15 with an empty message; any other non-zero result keeps
                ' -255 and sets a message.
                If rtn = Com01Def.Com01Err.Inv Then
                    iRtn = 15
                    Exit Try
                Else
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' If the query returns no rows, Rows(0) throws. The Catch then fills PO_ErrMsg, and
            ' the function returns -255.
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            SetToStruct(dr, PO_Struct)
            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch exD As Exception
                'のみ込み
            End Try
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 発注データリスト取得
    ''' </summary>
    ''' <param name="PI_HtuNo">取得対象発注伝票番号</param>
    ''' <param name="PO_DataList">発注データリスト（発注履歴を含む）</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:エラー理由</returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLstWithLog(ByVal PI_HtuNo As String _
                        , ByRef PO_DataList As List(Of gtypFK03Htu) _
                        , ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255

        Dim strSql As String
        Dim rtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim f As New gtypFK03Htu

        Try
            PO_ErrMsg = ""

            ' The list must be created by the caller, because it is cleared and filled in place
            ' rather than replaced.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            '検索条件に発注伝票番号を設定する
            m_JokenFk03Htu.Initialize()
            m_JokenFk03Htu.HTU_NO_from = PI_HtuNo
            m_JokenFk03Htu.HTU_NO_to = PI_HtuNo
            m_JokenFk03Htu.LogData_Include = True
            ' Unlike the single-row lookup, topN is switched off, so every main and log row with
            ' this order number is returned.
            m_JokenFk03Htu.topN = False

            strSql = ""
            If MakeSqlRead_FK03Htu(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ds = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSql, ds, "")
            If CInt(rtn) <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    iRtn = 15
                    Exit Try
                Else
                    PO_ErrMsg = "発注データ、発注履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If
            ' f is a Structure, so each Add stores a copy; reusing f on the next row cannot change
            ' entries already in the list. SetToStruct also calls Initialize on it every time.
            With ds.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    Dim dr As DataRow = .Rows(i)
                    SetToStruct(dr, f)
                    PO_DataList.Add(f)
                Next
            End With

            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch exD As Exception
                'のみ込み
            End Try
        End Try

        Return iRtn

    End Function


    ''' <summary>
    ''' Form表示用データ取得用SQL構築
    ''' </summary>
    ''' <param name="PO_Sql">Sql文</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:エラー理由</returns>
    ''' <remarks></remarks>
    Public Function MakeSqlRead_FK03Htu(ByRef PO_Sql As String _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        Dim sb As New StringBuilder
        Dim iRtn As Integer = -255
        Dim istrSql_Working As String = ""
        Dim strSql_fromLog_Working As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""


            '発注データから本データ抽出用列一覧を作成
            Dim listColumn As New List(Of String)
            ' The SELECT list comes from the names in colIdx_FK03Htu, so renaming or adding a
            ' member changes the SQL and the column names SetToStruct reads. ColCnt and ListEnd
            ' are markers, not columns.
            For Each s As String In [Enum].GetNames(GetType(colIdx_FK03Htu))
                If s <> "ListEnd" AndAlso s <> "ColCnt" Then
                    'Enum定義の最終行はスキップ
                    listColumn.Add(s)
                End If
            Next

            ' Pass 0 builds the query over the main tables (D21/D22). Pass 1 builds the same query
            ' over the log tables (DR21/DR22), and only when LogData_Include is True.
            For i As Integer = 0 To 1

                Dim strHeadRefTableName As String = ""
                Dim strBodyRefTableName As String = ""

                If i = 0 Then
                    '本データ(0)の時

                    strHeadRefTableName = "D21_HTU_HD"
                    strBodyRefTableName = "D22_HTU_BD"

                Else
                    '履歴データ(1)の時

                    strHeadRefTableName = "DR21_HTU_HD_LOG"
                    strBodyRefTableName = "DR22_HTU_BD_LOG"

                    ' The main-table query was already saved in istrSql_Working at the end of pass
                    ' 0, so clearing sb here lets pass 1 start empty. Without the log option the
                    ' loop ends, and the log SQL stays empty.
                    If m_JokenFk03Htu.LogData_Include = True Then
                        'setしたSQL初期化する
                        '（一度目のSQL文を破棄する）
                        sb.Length = 0
                    Else
                        strSql_fromLog_Working = ""
                        Exit For
                    End If
                End If


                ' gunyDEN_SEARCH_TOP caps the rows per inner query; with the log option the same
                ' cap is applied again to the union.
                If m_JokenFk03Htu.topN Then
                    sb.AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " HIT.*  ")
                Else
                    sb.AppendLine("SELECT HIT.*  ")
                End If

                sb.AppendLine("FROM ")
                sb.AppendLine(" ( ")
                sb.AppendLine("SELECT DISTINCT ")

                ' Only members that start with D21_ become header columns, with the prefix
                ' removed: D21_HTU_NO becomes " HH.HTU_NO," and D21_MNT_YMD becomes "
                ' HH.MNT_YMD,". The trailing comma is safe because the LOG_FL and name columns
                ' always follow.
                For lint As Integer = 0 To listColumn.Count - 1
                    Dim strColName As String = listColumn(lint).Replace("D21_", "")

                    If listColumn(lint).StartsWith("D21_") Then
                        sb.AppendLine(" HH." & strColName & ",")
                    End If
                Next
                ' Main rows get a constant 0 for LOG_FL so that both halves of the later UNION ALL
                ' have the same columns; log rows carry their stored flag.
                If i = 0 Then
                    sb.AppendLine(" 0 AS LOG_FL, ")
                Else
                    sb.AppendLine(" HH.LOG_FL AS LOG_FL, ")
                End If

                ' The master joins are LEFT JOINs, so a header with no matching master row still
                ' appears. ISNULL turns the missing name into an empty string, which CStr in
                ' SetToStruct can read.
                sb.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                sb.AppendLine(" ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ")
                sb.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

                sb.AppendLine("FROM ")
                sb.AppendLine(" " & strHeadRefTableName & " AS HH ")

                ' The HB alias exists only when IsNeedBdJoin is True. Every later condition on HB
                ' is added only when its field is set, and IsNeedBdJoin returns True in exactly
                ' those cases, so any new HB condition must also be added to IsNeedBdJoin. Because
                ' the join is INNER and the SELECT uses DISTINCT, a header with several matching
                ' detail lines appears once.
                If m_JokenFk03Htu.IsNeedBdJoin Then
                    sb.AppendLine(" INNER JOIN " & strBodyRefTableName & " AS HB ON ")
                    sb.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
                    ' Log detail rows are also matched on MNT_YMD, so each log header version
                    ' joins only the detail lines stored with it.
                    If i <> 0 Then
                        sb.AppendLine(" HB.MNT_YMD = HH.MNT_YMD AND ")
                    End If
                    sb.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "'")
                End If
                sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sb.AppendLine("   TK.TOKSK_CD = HH.TOKSK_CD AND ")
                sb.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "'")
                sb.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
                sb.AppendLine("   GE.TOKSK_CD = HH.TOKSK_CD AND ")
                sb.AppendLine("   GE.GENBA_CD = HH.GENBA_CD AND ")
                sb.AppendLine("   GE.KAISYA_CD = '" & gstrKaiCd & "'")
                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sb.AppendLine("   TN1.TAN_CD = HH.TAN_CD AND ")
                sb.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "'")
                sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sb.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ")
                sb.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")
                sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sb.AppendLine("   TN2.TAN_CD = HH.INPMAN AND ")
                sb.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "'")

                ' Every condition below ends with " AND ". The company-code test is always
                ' appended last to close the chain, so any new condition must keep that trailing
                ' AND.
                sb.AppendLine("WHERE ")
                ' In the log pass, only log rows whose LOG_FL equals genmLogKbn.Sakujyo are
                ' searched.
                If i <> 0 Then
                    sb.AppendLine(" HH.LOG_FL = " & genmLogKbn.Sakujyo & " AND ")
                End If

                If m_JokenFk03Htu.IsNeedBdJoin Then
                    '納品、発注データは除く
                    sb.AppendLine(" HB.DENKU_CD NOT IN ('965', '975') AND ")
                End If
                '伝票データSEQ
                If m_JokenFk03Htu.HDATA_NO_from.Trim <> "" Then
                    ' HDATA_NO is numeric, so Val converts the text and no quotes are added: "120"
                    ' gives HH.HDATA_NO >= 120, and text without a leading number such as "abc"
                    ' gives 0.
                    sb.AppendLine(" HH.HDATA_NO >= " & CLng(Val(m_JokenFk03Htu.HDATA_NO_from.Trim)) & " AND ")
                End If
                If m_JokenFk03Htu.HDATA_NO_to.Trim <> "" Then
                    sb.AppendLine(" HH.HDATA_NO <= " & CLng(Val(m_JokenFk03Htu.HDATA_NO_to.Trim)) & " AND ")
                End If
                '発注先
                If m_JokenFk03Htu.SIRSK_CD.Trim <> "" Then
                    sb.AppendLine(" HH.SIRSK_CD = '" & Com06_ForSql(m_JokenFk03Htu.SIRSK_CD.Trim, False) & "' AND ")
                End If
                If m_JokenFk03Htu.SIRSK_NM_like.Trim <> "" Then
                    ' LOWER on both sides makes the match case-insensitive, and the text is
                    ' searched in both SIRSK_NM1 and SIRSK_NM2.
                    sb.AppendLine(" (LOWER(HH.SIRSK_NM1) LIKE LOWER(N'%" & Com06_ForSql(m_JokenFk03Htu.SIRSK_NM_like.Trim, False) & "%') " _
                                & " OR LOWER(HH.SIRSK_NM2) LIKE LOWER(N'%" & Com06_ForSql(m_JokenFk03Htu.SIRSK_NM_like.Trim, False) & "%')) AND ")
                End If
                '発注伝票番号
                If m_JokenFk03Htu.HTU_NO_from.Trim <> "" Then
                    ' Numbers are left-padded to 9 characters so that string order follows numeric
                    ' order: "99" becomes seven spaces and 99, "123" becomes six spaces and 123,
                    ' and the space sorts first, so 99 < 123.
                    sb.AppendLine(" HH.HTU_NO >= '" & Com06_ForSql(m_JokenFk03Htu.HTU_NO_from.Trim.PadLeft(9), False) & "' AND ")
                End If
                If m_JokenFk03Htu.HTU_NO_to.Trim <> "" Then
                    ' A blank HTU_NO sorts below any bound, so without this test an
                    ' upper-bound-only search would also match orders with no number.
                    sb.AppendLine(" LTRIM(HH.HTU_NO) <> '' AND ")
                    sb.AppendLine(" HH.HTU_NO <= '" & Com06_ForSql(m_JokenFk03Htu.HTU_NO_to.Trim.PadLeft(9), False) & "' AND ")
                End If
                '発注状態
                If m_JokenFk03Htu.HTU_STATE_mit = False _
                OrElse m_JokenFk03Htu.HTU_STATE_htu = False _
                OrElse m_JokenFk03Htu.HTU_STATE_sit = False Then

                    ' The SQL codes differ from the checkbox names: mit maps to 1, htu to 2 and
                    ' sit to 0. With mit off and the other two on, the condition is HTU_STATE IN
                    ' (2, 0).
                    Dim strHtuStateEnabledVal As String = ""

                    If m_JokenFk03Htu.HTU_STATE_mit = True Then
                        If strHtuStateEnabledVal <> "" Then strHtuStateEnabledVal &= ", "
                        strHtuStateEnabledVal &= CStr(1)
                    End If
                    If m_JokenFk03Htu.HTU_STATE_htu = True Then
                        If strHtuStateEnabledVal <> "" Then strHtuStateEnabledVal &= ", "
                        strHtuStateEnabledVal &= CStr(2)
                    End If
                    If m_JokenFk03Htu.HTU_STATE_sit = True Then
                        If strHtuStateEnabledVal <> "" Then strHtuStateEnabledVal &= ", "
                        strHtuStateEnabledVal &= CStr(0)
                    End If
                    ' When all three boxes are off the list stays empty, no condition is added,
                    ' and every state passes.
                    If strHtuStateEnabledVal <> "" Then
                        sb.AppendLine(" HH.HTU_STATE IN (" & strHtuStateEnabledVal & ") AND ")
                    End If
                End If
                '以下、伝票番号の条件はD22(発注明細)でしか発生しないため.bd参照に。
                If m_JokenFk03Htu.JYU_NO.Trim <> "" Then
                    sb.AppendLine(" HB.JYU_NO = '" & Com06_ForSql(m_JokenFk03Htu.JYU_NO.Trim.PadLeft(9), False) & "' AND ")
                End If
                If m_JokenFk03Htu.NYUUKA_FL_mi <> m_JokenFk03Htu.NYUUKA_FL_all Then
                    Dim Case_Need As Boolean = True
                    ' Select Case True runs the first Case whose expression is True. The outer If
                    ' ensures that exactly one of the two flags is True, so exactly one branch
                    ' runs.
                    Select Case Case_Need
                        Case m_JokenFk03Htu.NYUUKA_FL_mi '入荷未完了分のみ
                            sb.AppendLine(" HB.DENKU_CD <> '090' AND ")  '返品データは除外
                            sb.AppendLine(" HB.NYUUKA_FL <> " & CInt(FKDef.genmNyuukaFl.All) & " AND ")
                        Case m_JokenFk03Htu.NYUUKA_FL_all  '入荷完了分のみ伝票
                            sb.AppendLine(" HB.NYUUKA_FL = " & CInt(FKDef.genmNyuukaFl.All) & " AND ")
                    End Select
                End If

                '以下、共通条件
                If m_JokenFk03Htu.DEN_YMD_from.Trim <> "" Then
                    sb.AppendLine(" HH.DEN_YMD >= '" & Com06_ForSql(m_JokenFk03Htu.DEN_YMD_from.Trim, False) & "' AND ")
                End If
                If m_JokenFk03Htu.DEN_YMD_to.Trim <> "" Then
                    sb.AppendLine(" HH.DEN_YMD <= '" & Com06_ForSql(m_JokenFk03Htu.DEN_YMD_to.Trim, False) & "' AND ")
                End If
                If m_JokenFk03Htu.LastChgYmd_from.Trim <> "" Then
                    ' The time " 00:00:00" is appended to the formatted day, so rows changed at
                    ' any time on that day or later match.
                    sb.AppendLine(" HH.CHG_YMD >= '" & Com06_ForSql(Com06_DayFmt(m_JokenFk03Htu.LastChgYmd_from.Trim), False) & " 00:00:00' AND ")
                End If
                If m_JokenFk03Htu.NOUKI_YMD_from.Trim <> "" Then
                    sb.AppendLine(" HB.NOUKI_YMD >= '" & Com06_ForSql(m_JokenFk03Htu.NOUKI_YMD_from.Trim, False) & "' AND ")
                End If
                If m_JokenFk03Htu.NOUKI_YMD_to.Trim <> "" Then
                    ' As with HTU_NO, blank NOUKI_YMD values are excluded so that they do not
                    ' satisfy the upper bound.
                    sb.AppendLine(" RTRIM(HB.NOUKI_YMD) <> '' AND ")
                    sb.AppendLine(" HB.NOUKI_YMD <= '" & Com06_ForSql(m_JokenFk03Htu.NOUKI_YMD_to.Trim, False) & "' AND ")
                End If

                '取引先
                If m_JokenFk03Htu.TOKSK_CD.Trim <> "" Then
                    sb.AppendLine(" HH.TOKSK_CD = '" & Com06_ForSql(m_JokenFk03Htu.TOKSK_CD.Trim, False) & "' AND ")
                End If
                '現場CD
                If m_JokenFk03Htu.GENBA_CD.Trim <> "" Then
                    sb.AppendLine(" HH.GENBA_CD = '" & Com06_ForSql(m_JokenFk03Htu.GENBA_CD.Trim, False) & "' AND ")
                End If
                '事業所
                If m_JokenFk03Htu.JIGYOU_CD.Trim <> "" Then
                    sb.AppendLine(" HH.JIGYOU_CD = '" & Com06_ForSql(m_JokenFk03Htu.JIGYOU_CD.Trim, False) & "' AND ")
                End If
                '部課CD
                If m_JokenFk03Htu.BUKA_CD.Trim <> "" Then
                    sb.AppendLine(" HH.BUKA_CD = '" & Com06_ForSql(m_JokenFk03Htu.BUKA_CD.Trim, False) & "' AND ")
                End If
                '担当者CD
                If m_JokenFk03Htu.TAN_CD.Trim <> "" Then
                    sb.AppendLine(" HH.TAN_CD = '" & Com06_ForSql(m_JokenFk03Htu.TAN_CD.Trim, False) & "' AND ")
                End If
                '摘要
                If m_JokenFk03Htu.TEKI_NM_like.Trim <> "" Then
                    sb.AppendLine(" HH.TEKI_NM LIKE N'%" & Com06_ForSql(m_JokenFk03Htu.TEKI_NM_like.Trim, False) & "%' AND ")
                End If
                '御担当
                If m_JokenFk03Htu.GOTANTOU_like.Trim <> "" Then
                    sb.AppendLine(" (LOWER(HH.GOTANTOU) LIKE LOWER(N'%" & Com06_ForSql(m_JokenFk03Htu.GOTANTOU_like.Trim, False) & "%')) AND ")
                End If
                '品名CD
                If m_JokenFk03Htu.HIN_CD.Trim <> "" Then
                    sb.AppendLine(" HB.HIN_CD = '" & Com06_ForSql(m_JokenFk03Htu.HIN_CD.Trim, False) & "' AND ")
                End If
                '品名
                If m_JokenFk03Htu.HIN_NM1_like.Trim <> "" Then
                    sb.AppendLine(" HB.HIN_NM1 LIKE N'%" & Com06_ForSql(m_JokenFk03Htu.HIN_NM1_like.Trim, False) & "%' AND ")
                End If

                '発注NO
                If m_JokenFk03Htu.JYU_NO.Trim <> "" Then
                    sb.AppendLine(" HB.JYU_NO = '" & Com06_ForSql(m_JokenFk03Htu.JYU_NO.Trim.PadLeft(9), False) & "' AND ")
                End If

                '備考
                If m_JokenFk03Htu.BIKOU_like.Trim <> "" Then
                    sb.AppendLine(" (HB.BIKOU LIKE N'%" & Com06_ForSql(m_JokenFk03Htu.BIKOU_like.Trim, False) & "%') AND ")
                End If
                '確認マーク
                If m_JokenFk03Htu.MARK_on = False _
                OrElse m_JokenFk03Htu.MARK_off = False Then

                    Dim Case_Need As Boolean = True
                    Select Case Case_Need
                        ' When both marks are on, the outer If adds nothing. When both are off,
                        ' neither Case matches, so again nothing is added and no check on marks is
                        ' made.
                        Case (m_JokenFk03Htu.MARK_on = True AndAlso m_JokenFk03Htu.MARK_off = False) '確認済み
                            sb.AppendLine(" HB.CHECK_MK = 1 AND ")
                        Case (m_JokenFk03Htu.MARK_on = False AndAlso m_JokenFk03Htu.MARK_off = True) '未確認
                            sb.AppendLine(" HB.CHECK_MK = 0 AND ")
                    End Select
                End If

                '入力者条件追加
                If m_JokenFk03Htu.INPMAN.Trim <> "" Then
                    sb.AppendLine(" HH.INPMAN = '" & Com06_ForSql(m_JokenFk03Htu.INPMAN.Trim, False) & "' AND ")
                End If
                ' This always-present condition ends the AND chain and limits the headers to the
                ' current company.
                sb.AppendLine(" HH.KAISYA_CD = '" & gstrKaiCd & "' ")
                sb.AppendLine(" ) AS HIT ")

                ' With a row cap and a union, each half is ordered before its TOP is taken, so
                ' each half yields its first N rows by the chosen key rather than arbitrary ones.
                ' For example, with a cap of 100, each half supplies at most 100 rows, and the
                ' outer query cuts the union back to 100.
                If m_JokenFk03Htu.topN AndAlso m_JokenFk03Htu.LogData_Include Then
                    '抽出件数制限ありの場合は、この時点でソートする
                    sb.AppendLine("ORDER BY ")

                    Select Case m_JokenFk03Htu.SortField
                        Case genmFK03HtuSort.DEN_YMD
                            If m_JokenFk03Htu.SortAsc = False Then
                                sb.AppendLine(" HIT.DEN_YMD DESC, HIT.HTU_NO DESC ")
                            Else
                                sb.AppendLine(" HIT.DEN_YMD ASC, HIT.HTU_NO ASC ")
                            End If
                        Case genmFK03HtuSort.CHG_YMD
                            If m_JokenFk03Htu.SortAsc = False Then
                                sb.AppendLine(" HIT.CHG_YMD DESC, HIT.HDATA_NO DESC ")
                            Else
                                sb.AppendLine(" HIT.CHG_YMD ASC, HIT.HDATA_NO ASC ")
                            End If
                        Case Else
                            If m_JokenFk03Htu.SortAsc = False Then
                                sb.AppendLine(" HIT.HTU_NO DESC ")
                            Else
                                sb.AppendLine(" HIT.HTU_NO ASC ")
                            End If
                    End Select
                End If

                ' The main-pass text is kept for either final form; the log-pass text is used only
                ' in the union branch.
                If i = 0 Then
                    istrSql_Working = sb.ToString
                Else
                    strSql_fromLog_Working = sb.ToString
                End If

            Next


            ' Both halves already carry every filter, so the wrapper only applies the cap and the
            ' final ordering. HDATA_NO is added as a last sort key so that rows with equal keys
            ' from the two tables keep a fixed order.
            If m_JokenFk03Htu.LogData_Include Then

                '両方のSQLをUNION ALLする
                '（両方に条件設定済みのため、ここではSorting以外の条件指定を行わない。）
                sb.Length = 0
                ' The cap is applied again here because each half may return up to N rows, which
                ' would give up to 2N before this TOP.
                sb.AppendLine("SELECT " & If(m_JokenFk03Htu.topN, "TOP " & gunyDEN_SEARCH_TOP & " ", ""))
                sb.AppendLine(" HHA.* ")
                sb.AppendLine("FROM ")
                sb.AppendLine(" (")
                sb.AppendLine("(" & istrSql_Working & ")")
                sb.AppendLine(" UNION ALL ")
                sb.AppendLine("(" & strSql_fromLog_Working & ")")
                sb.AppendLine(" ) AS HHA ")
                sb.AppendLine("ORDER BY ")
                'ソートキー
                Select Case m_JokenFk03Htu.SortField
                    Case genmFK03HtuSort.DEN_YMD
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HHA.DEN_YMD DESC, HHA.HTU_NO DESC, HHA.HDATA_NO DESC ")
                        Else
                            sb.AppendLine(" HHA.DEN_YMD ASC, HHA.HTU_NO ASC, HHA.HDATA_NO ASC ")
                        End If
                    Case genmFK03HtuSort.CHG_YMD
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HHA.CHG_YMD DESC, HHA.HDATA_NO DESC ")
                        Else
                            sb.AppendLine(" HHA.CHG_YMD ASC, HHA.HDATA_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HHA.HTU_NO DESC, HHA.HDATA_NO DESC ")
                        Else
                            sb.AppendLine(" HHA.HTU_NO ASC, HHA.HDATA_NO ASC ")
                        End If
                End Select

            Else

                'シンプルに条件を指定して終わり
                sb.Length = 0
                ' Without the log option, the ORDER BY is attached directly to the main query,
                ' whose outer alias is HIT; pass 0 never added an ORDER BY in this case, so it is
                ' not duplicated.
                sb.AppendLine(istrSql_Working)
                sb.AppendLine("ORDER BY ")
                'ソートキー
                Select Case m_JokenFk03Htu.SortField
                    Case genmFK03HtuSort.DEN_YMD
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HIT.DEN_YMD DESC, HIT.HTU_NO DESC ")
                        Else
                            sb.AppendLine(" HIT.DEN_YMD ASC, HIT.HTU_NO ASC ")
                        End If
                    Case genmFK03HtuSort.CHG_YMD
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HIT.CHG_YMD DESC, HIT.HDATA_NO DESC ")
                        Else
                            sb.AppendLine(" HIT.CHG_YMD ASC, HIT.HDATA_NO ASC ")
                        End If
                    Case Else
                        If m_JokenFk03Htu.SortAsc = False Then
                            sb.AppendLine(" HIT.HTU_NO DESC ")
                        Else
                            sb.AppendLine(" HIT.HTU_NO ASC ")
                        End If
                End Select
            End If

            ' PO_Sql is set only on success; on an exception it stays the empty string set at the
            ' start, and -255 is returned.
            PO_Sql = sb.ToString

            iRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

        Return iRtn

    End Function


    ''' <summary>
    ''' SQL検索結果のDataRowをコンバート対象構造体に転記する
    ''' </summary>
    ''' <param name="PI_dr">読込みデータ</param>
    ''' <param name="PO_Struct">構造体</param>
    ''' <remarks>発注データを構造体に格納</remarks>
    Public Sub SetToStruct(ByRef PI_dr As DataRow _
                                , ByRef PO_Struct As gtypFK03Htu)

        ' Column names here are the enum names with D21_ removed, plus TAN_RM from the ISNULL
        ' join, so they must stay in step with the SELECT list built in MakeSqlRead_FK03Htu.
        ' String values are trimmed, so a padded HTU_NO comes back without its leading spaces.
        PO_Struct.Initialize()
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))                '伝票データSEQ
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim               '発注番号
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim             '伝票日付
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim         '納期日
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim           '発注先CD
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim         '発注先名1
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim         '発注先名2
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl) '現金掛区分
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)          '消費税処理区分
        PO_Struct.HTU_STATE = CType(PI_dr("HTU_STATE"), FKDef.genmHtuState)
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim  '担当者略称

    End Sub

End Module
