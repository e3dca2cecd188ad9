''' <summary>
''' Provides a reference-lookup dialog and the queries behind it for slip headers stored in
''' D11_URI_HD, with their details in D12_URI_BD and, optionally, their log copies in
''' DR11_URI_HD_LOG and DR12_URI_BD_LOG. ShowSansyo opens and reuses a single FRM_FK03_URI, and
''' EndSansyo closes it. Both share m_SansyoForm and m_SansyoInfo with that form.
''' GetOneDenpyoWithLog and GetDenpyoLstWithLog reset the module-level m_JokenFk03Uri, fill in their
''' keys and then call MakeSqlRead_FK03Uri. That function reads only that shared condition to build
''' the SQL, so the condition must be set before the call. The rows that gcnnMain.ExecuteAdapter
''' returns are mapped to gtypFK03Uri by SetToStruct.
''' </summary>
Public Module FK03Uri

    Private Const C_MODULE_NAME As String = "FK03Uri"

    ''' <summary>
    ''' Holds the single dialog instance between calls. ShowSansyo creates it only when this is
    ''' Nothing and clears it after a failure, and EndSansyo clears it after closing.
    ''' </summary>
    Public m_SansyoForm As FRM_FK03_URI
    ''' <summary>
    ''' Passed unchanged into FRM_FK03_URI through gtypFK03UriInitialCond.Default_KeijoFl. Nothing
    ''' in this module interprets the values.
    ''' </summary>
    Public Enum genmFK03InitialCond_KeijoFl
        Mi = 0
        Mi_Lock = 10
        Sumi = 1
        Sumi_Lock = 11
        Any = -1
        Any_Lock = -11
    End Enum

    ''' <summary>
    ''' Built in ShowSansyo only at the moment the form is constructed, so these settings take
    ''' effect on the first show and are ignored while the form is being reused.
    ''' </summary>
    Public Structure gtypFK03UriInitialCond
        Dim Default_KeijoFl As genmFK03InitialCond_KeijoFl    '初期表示の計上チェックボックス状態
        Dim CanMultiSelect As Boolean       '選択モードか
        Dim CanUseDenpyoHyouji As Boolean   '伝票表示の選択可能性
        Dim Default_LogData As genmFK03UriInitialCond_LogData ' LogData時の初期検索条件
    End Structure

    Public Enum genmFK03UriInitialCond_LogData
        OutOfUse = 0    ' LogData使用しない場合
        Include = 1     ' LogDataありで初期表示
        Declude = 2     ' LogDataなしで初期表示
    End Enum

    ''' <summary>
    ''' Selects the ORDER BY columns in MakeSqlRead_FK03Uri. Only DEN_YMD and CHG_YMD are tested
    ''' explicitly, so DEN_NO and any other value fall to the Case Else and sort by DEN_NO. DATA_NO
    ''' always comes last as the tie-breaker.
    ''' </summary>
    Public Enum genmFK03UriSort
        DEN_YMD = 0     '伝票日付順
        CHG_YMD         '変更日付順
        DEN_NO          '伝票番号順
    End Enum

    ''' <summary>
    ''' MakeSqlRead_FK03Uri reads these member names through Enum.GetNames. Every name starting with
    ''' "D11_" becomes a UH column with the prefix removed, so renaming or adding such a member
    ''' changes the generated SELECT list.
    ''' </summary>
    Public Enum colIdx_FK03Uri
        'FK03検索時
        LOG_FL = 0
        ''' <summary>
        ''' The other values follow in sequence from LOG_FL = 0, so each member's value is its grid
        ''' column index as long as the order is kept.
        ''' </summary>
        D11_DEN_NO              ' (=1)伝票番号
        D11_DEN_YMD             ' (=2)伝票日付
        D11_JYU_NO              ' (=3)
        KENSYU_NO               ' (=4)
        SEIBIURI_NO             ' (=5)
        LINE_1_HIN              ' (=6)明細１行目品名
        LINE_2_HIN              ' (=7)明細２行目品名
        D11_TOKSK_NM1           ' (=8)取引先
        D11_TOKSK_NM2
        D11_GENBA_NM1           ' (=10)現場
        TAN_RM                  ' (=11)担当者
        D11_TEKI_NM             ' (=12)摘要
        D11_SIME_YMD            ' (=13)
        D11_KEIJO_FL            ' (=14)計上
        D11_LINE_CNT            ' (=15)明細数
        D11_TOTAL_KIN           ' (=16)合計金額
        INPMAN_RM               ' (=17)作成者
        D11_CHG_YMD             ' (=18)変更日付
        ''' <summary>
        ''' Counts the visible columns (0 to 18). It is skipped when the SQL column list is built,
        ''' and the hidden columns below continue numbering from 20.
        ''' </summary>
        ColCnt '=19

        ' 以下非表示列
        D11_DATA_NO
        ''' <summary>
        ''' Hidden members starting with "D11_" are still selected from the header as UH.&lt;name
        ''' without prefix&gt;. For example, D11_TOKSK_CD becomes UH.TOKSK_CD.
        ''' </summary>
        D11_TOKSK_CD
        D11_GENKAKE_FL
        D11_SIME_TYPE
        D11_TAX_PROC_FL
        D11_JDATA_NO
        D11_KENSYU_DATA_NO
        D11_SEIBIURI_DATA_NO
        D11_KENMEI      ' 本来は見える列だが検索条件に必要なため

        ''' <summary>
        ''' Selected as UH.MNT_YMD. In the log query, HIT2.MNT_YMD is what ties the LINE_1 and
        ''' LINE_2 detail rows to the same header snapshot.
        ''' </summary>
        D11_MNT_YMD

        ''' <summary>
        ''' End marker. It is excluded from the SQL column list together with ColCnt and the two
        ''' LINE_n_HIN columns.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' Search condition read by MakeSqlRead_FK03Uri through m_JokenFk03Uri. An empty (after Trim)
    ''' string field adds no condition. A new instance has Nothing in its string fields, and Trim on
    ''' those throws, so Initialize must run before the SQL is built.
    ''' </summary>
    Public Structure gtypFK03Uri_Joken
        Dim DATA_NO_from As String
        Dim DATA_NO_to As String
        Dim DEN_NO_from As String
        Dim DEN_NO_to As String
        Dim JYU_NO_from As String
        Dim JYU_NO_to As String
        Dim KENSYU_NO_from As String
        Dim KENSYU_NO_to As String
        Dim SEIBIURI_NO_from As String
        Dim SEIBIURI_NO_to As String
        Dim DEN_YMD_from As String
        Dim DEN_YMD_to As String
        Dim TOKSK_CD As String
        Dim GENBA_CD As String
        Dim GENBA_NM_like As String
        ''' <summary>
        ''' KEIJO_on and KEIJO_off act as a pair. When both are True or both are False, no KEIJO_FL
        ''' filter is added, and when only one is True, it selects that single state.
        ''' </summary>
        Dim KEIJO_on As Boolean
        Dim KEIJO_off As Boolean
        Dim LastChgYmd_from As String
        Dim HAIT_YMD_from As String
        Dim HAIT_YMD_to As String
        Dim JIGYOU_CD As String
        Dim BUKA_CD As String
        Dim TAN_CD As String
        Dim TEKI_NM_like As String
        Dim TOKSK_TNO As String
        Dim KENMEI_like As String
        Dim INPMAN As String        ' 作成者
        Dim HIN_CD As String
        Dim HIN_NM1_like As String
        Dim KIKAKU_like As String
        Dim BIKOU_like As String
        ''' <summary>
        ''' MARK_on and MARK_off work the same way as the KEIJO pair, but they filter the detail
        ''' column UB.CHECK_MK. A mismatched pair also forces the detail join.
        ''' </summary>
        Dim MARK_on As Boolean
        Dim MARK_off As Boolean
        Dim HAIT_KBN As String
        ''' <summary>
        ''' When True, each query part is limited to TOP gunyDEN_SEARCH_TOP rows.
        ''' GetDenpyoLstWithLog sets it to False to fetch every matching row.
        ''' </summary>
        Dim topN As Boolean

        ''' <summary>
        ''' When True, the log tables are queried as a second part and combined with the current
        ''' tables by UNION ALL.
        ''' </summary>
        Dim LogData_Include As Boolean

        Dim SortField As genmFK03UriSort      ' ソートフィールド
        Dim SortAsc As Boolean      ' ソート方向  True:昇順（ASC) False:降順(DESC)

        ''' <summary>
        ''' Resets the condition to "no filter". All text fields become empty, both flag pairs
        ''' become True so that neither adds a WHERE term, the row limit is on, and sorting is by
        ''' DEN_NO ascending.
        ''' </summary>
        Sub Initialize()
            DATA_NO_from = ""
            DATA_NO_to = ""
            DEN_NO_from = ""
            DEN_NO_to = ""
            JYU_NO_from = ""
            JYU_NO_to = ""
            KENSYU_NO_from = ""
            KENSYU_NO_to = ""
            SEIBIURI_NO_from = ""
            SEIBIURI_NO_to = ""
            DEN_YMD_from = ""
            DEN_YMD_to = ""
            TOKSK_CD = ""
            GENBA_CD = ""
            GENBA_NM_like = ""
            KEIJO_on = True
            KEIJO_off = True
            LastChgYmd_from = ""
            HAIT_YMD_from = ""
            HAIT_YMD_to = ""
            JIGYOU_CD = ""
            BUKA_CD = ""
            TAN_CD = ""
            INPMAN = ""
            TEKI_NM_like = ""
            TOKSK_TNO = ""
            KENMEI_like = ""
            HIN_CD = ""
            HIN_NM1_like = ""
            KIKAKU_like = ""
            BIKOU_like = ""
            MARK_on = True
            MARK_off = True
            HAIT_KBN = ""
            topN = True

            LogData_Include = False

            SortField = genmFK03UriSort.DEN_NO
            SortAsc = True

        End Sub

        ''' <summary>
        ''' Returns True when any condition refers to detail-table columns (UB). MakeSqlRead_FK03Uri
        ''' adds the INNER JOIN to the detail table only then, so a header matches only if at least
        ''' one detail row also passes. Otherwise the query reads headers alone.
        ''' </summary>
        Public Function IsNeedBdJoin() As Boolean
            If JYU_NO_from.Trim() <> "" OrElse JYU_NO_to.Trim() <> "" Then Return True
            If HIN_CD.Trim() <> "" Then Return True
            If HIN_NM1_like.Trim() <> "" Then Return True
            If KIKAKU_like.Trim() <> "" Then Return True
            If BIKOU_like.Trim() <> "" Then Return True
            If HAIT_KBN.Trim() <> "" Then Return True
            ' Equal flags (both True or both False) mean no CHECK_MK filter. Only a mismatch needs
            ' the detail table.
            If MARK_on <> MARK_off Then Return True

            Return False
        End Function

    End Structure

    ''' <summary>
    ''' One result row as mapped by SetToStruct. LOG_FL tells a current-table row (0 from the SQL)
    ''' apart from a log-table row.
    ''' </summary>
    Public Structure gtypFK03Uri
        Dim DATA_NO As Integer
        Dim DEN_YMD As String
        Dim DEN_NO As Integer
        Dim TOKSK_CD As String
        Dim TOKSK_NM1 As String
        Dim TOKSK_NM2 As String
        Dim GENBA_NM1 As String
        Dim GENKAKE_FL As genmGenKakeFl
        Dim SIME_TYPE As genmSimeType
        Dim TAX_PROC_FL As genmTaxProcFl
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim KENSYU_DATA_NO As Integer
        Dim KENSYU_NO As String
        Dim SEIBIURI_DATA_NO As Integer
        Dim SEIBIURI_NO As String
        Dim KENMEI As String
        Dim KEIJO_FL As genmKeijoFl
        Dim LOG_FL As genmLogKbn
        Sub Initialize()
            DATA_NO = 0
            DEN_YMD = ""
            DEN_NO = 0
            TOKSK_CD = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            GENBA_NM1 = ""
            GENKAKE_FL = genmGenKakeFl.Kake
            SIME_TYPE = genmSimeType.Tuki
            TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            JDATA_NO = 0
            JYU_NO = ""
            KENSYU_DATA_NO = 0
            KENSYU_NO = ""
            SEIBIURI_DATA_NO = 0
            SEIBIURI_NO = ""
            KENMEI = ""
            KEIJO_FL = genmKeijoFl.Mi
            LOG_FL = genmLogKbn.CurRec
        End Sub
    End Structure

    Public m_SansyoInfo As gtypFK03UriInfo
    ''' <summary>
    ''' State shared with the dialog. ShowSansyo resets it before showing the form and reads
    ''' IsSelected and SelLst after ShowDialog returns. EndSansyo sets LetFormClose.
    ''' </summary>
    Public Structure gtypFK03UriInfo
        Dim SelLst As List(Of gtypFK03Uri)
        Dim IsSelected As Boolean
        Dim LetFormClose As Boolean
        Sub Initialize()
            ' Creates a new list on each reset instead of clearing the old one, so a list already
            ' handed to an earlier caller through PO_SelLst keeps its contents.
            SelLst = New List(Of gtypFK03Uri)
            SelLst.Clear()
            IsSelected = False
            LetFormClose = False
        End Sub
    End Structure
    ''' <summary>
    ''' Shared search condition that MakeSqlRead_FK03Uri reads. Both Get functions below
    ''' reinitialize it, which replaces whatever condition was set before.
    ''' </summary>
    Public m_JokenFk03Uri As gtypFK03Uri_Joken


    ''' <summary>
    ''' Returns 0 when the dialog reports a selection, with PO_SelLst replaced by the list in
    ''' m_SansyoInfo. It returns 100 when the dialog closes without one, and -255 when form creation
    ''' is aborted or an exception occurs. In those failure cases a message is shown and the form is
    ''' disposed.
    ''' </summary>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Uri), _
                 Optional ByVal PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any, _
                 Optional ByVal PI_CanMultiSelect As Boolean = False, _
                 Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False, _
                 Optional ByVal PI_InitialCond_LogData As genmFK03UriInitialCond_LogData = genmFK03UriInitialCond_LogData.OutOfUse _
                 ) As Integer

        Dim strMsg As String = ""
        Dim Rtn As Integer = -255
        Dim InitialCond As gtypFK03UriInitialCond

        Try
            strMsg = ""

            ' Clear is called before anything else, so a Nothing list throws here and the call
            ' ends in the Catch with -255.
            PO_SelLst.Clear()
            m_SansyoInfo.Initialize()

            ' The form is created only once and then shown again on later calls. The optional
            ' parameters therefore apply only to the call that creates it.
            If m_SansyoForm Is Nothing Then
                InitialCond.Default_KeijoFl = PI_InitialCond_KeijoFl
                InitialCond.CanMultiSelect = PI_CanMultiSelect
                InitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
                InitialCond.Default_LogData = PI_InitialCond_LogData
                m_SansyoForm = New FRM_FK03_URI(InitialCond)
                ' Checks the DialogResult that the constructor left set. Abort exits with Rtn
                ' still at -255, so Finally disposes the form and resets the field.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
            End If

            m_SansyoForm.ShowDialog(PI_OwnerForm)

            If m_SansyoInfo.IsSelected Then
                ' Hands the caller the same list object that m_SansyoInfo holds, not a copy. The
                ' next ShowSansyo call's Initialize replaces m_SansyoInfo.SelLst with a new list
                ' and leaves this one as it is.
                PO_SelLst = m_SansyoInfo.SelLst
                Rtn = 0
            Else
                Rtn = 100
            End If

        Catch ex As Exception
            ' GetFrame(0) is the frame of the method that is running, so the message ends with the
            ' module type and the method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                        sf.GetMethod().Name
        Finally

            ' A negative result covers both the Abort path and exceptions. Disposing and setting
            ' the field to Nothing makes the next call build a new form. The inner Try absorbs the
            ' failure when no form was ever created.
            If Rtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch e As Exception

                End Try
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return Rtn

    End Function

    ''' <summary>
    ''' Closes and forgets the dialog if one exists. LetFormClose is set before Close so that it is
    ''' already True while the form closes. Any exception is discarded.
    ''' </summary>
    Public Sub EndSansyo()
        Try
            If m_SansyoForm IsNot Nothing Then
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    '''  指定データ番号の売上データを取得
    ''' </summary>
    Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypFK03Uri, _
                             ByRef PO_ErrMsg As String) As Integer

        ' -255 is the result for any failure path that does not set a more specific code.
        ' Com01Def.ExitCode.Abort is used only when the connection reports Inv.
        Dim Rtn As Integer = -255 '関数の戻り値
        Dim Com01Err As Com01Def.Com01Err

        Dim strSql As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' 検索条件の指定
            m_JokenFk03Uri.Initialize()

            ' Sets the from/to pair to the same value for an exact match. For example, 1234 gives
            ' "UH.DATA_NO >= 1234 AND UH.DATA_NO <= 1234" in both the current and the log part.
            ' topN stays True from Initialize.
            m_JokenFk03Uri.DATA_NO_from = CStr(PI_DataNo)
            m_JokenFk03Uri.DATA_NO_to = CStr(PI_DataNo)
            m_JokenFk03Uri.LogData_Include = True

            strSql = ""
            If MakeSqlRead_FK03Uri(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ds = New DataSet
            Com01Err = gcnnMain.ExecuteAdapter(strSql, ds, "")

            If Com01Err <> Com01Def.Com01Err.Nml Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    Rtn = Com01Def.ExitCode.Abort
                    Exit Try
                Else
                    PO_ErrMsg = "売上データ、売上履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' Only the first row after sorting is used. With the log included, one DATA_NO can
            ' match both a current row and log rows, and the sort (DEN_NO, DATA_NO) does not
            ' decide which of those comes first. An empty result throws here, which leaves -255
            ' and an error message.
            SetToStruct(ds.Tables(0).Rows(0), PO_Struct)

            Rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                        sf.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed whether the function succeeded or failed, and a failure
                ' while disposing is ignored.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch e As Exception
            End Try
        End Try

        Return Rtn
    End Function

    '2013/04/26　リスト入りに再構成
    ''' <summary>
    ''' 指定伝票番号の売上データを取得
    ''' </summary>
    ''' <param name="PO_DataList">売上マスの検索結果を返すリスト変数</param>
    Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, ByRef PO_DataList As List(Of gtypFK03Uri), _
                             ByRef PO_ErrMsg As String) As Integer

        Dim Rtn As Integer = -255 '関数の戻り値
        Dim Com01Err As Com01Def.Com01Err

        Dim strSql As String
        Dim ds As DataSet = Nothing

        Dim tmpStruct As gtypFK03Uri = Nothing

        Try
            PO_ErrMsg = ""


            ' A Nothing list gives -255 with a message instead of an exception. A non-empty list
            ' is emptied so that the result contains only this search.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "売上データを設定するリストがNothingです"
                Exit Try
            Else
                PO_DataList.Clear()
            End If

            ' 検索条件の指定
            m_JokenFk03Uri.Initialize()
            m_JokenFk03Uri.DEN_NO_from = CStr(PI_DenNo)
            m_JokenFk03Uri.DEN_NO_to = CStr(PI_DenNo)
            m_JokenFk03Uri.LogData_Include = True
            ' Turns off the TOP limit so that every current and log row for the slip number is
            ' returned. Without TOP, neither query part gets an inner ORDER BY, and the outer
            ' ORDER BY still applies.
            m_JokenFk03Uri.topN = False


            strSql = ""
            If MakeSqlRead_FK03Uri(strSql, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ds = New DataSet
            Com01Err = gcnnMain.ExecuteAdapter(strSql, ds, "")

            If Com01Err <> Com01Def.Com01Err.Nml Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    Rtn = Com01Def.ExitCode.Abort
                    Exit Try
                Else
                    PO_ErrMsg = "売上データ、売上履歴データの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            Dim dt As DataTable = ds.Tables(0)

            ' One tmpStruct variable can serve every row because SetToStruct initializes it each
            ' time and List.Add stores a copy of the structure value. The list keeps the order of
            ' the SQL ORDER BY.
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow = dt.Rows(i)
                SetToStruct(dr, tmpStruct)
                PO_DataList.Add(tmpStruct)
            Next
            dt = Nothing

            Rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                        sf.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch e As Exception
            End Try
        End Try

        Return Rtn
    End Function


    ' 売上データを検索するSqlを返す
    Function MakeSqlRead_FK03Uri(ByRef PO_Sql As String, _
                                   ByRef PO_ErrMsg As String _
                                   ) As Integer

        ' Builds the SQL in two passes. Pass 0 queries the current tables, and pass 1 runs only
        ' when LogData_Include is True and queries the log tables. Both passes produce the same
        ' column list, so they can be joined with UNION ALL. The result is 0 with PO_Sql set, or
        ' -255 with PO_ErrMsg set.
        Dim Rtn As Integer = -255

        Dim sbSql As New Text.StringBuilder

        Dim LogSQL_Old As String = ""
        Dim tmpSql As String = ""
        Dim sbWhere As New Text.StringBuilder
        Try

            PO_Sql = ""
            PO_ErrMsg = ""

            ' 通常SQL時のフィールド抽出
            Dim al As New List(Of String)

            ' The SELECT list is derived from the colIdx_FK03Uri names. Computed or marker names
            ' are skipped because no table provides them.
            For Each colname As String In System.Enum.GetNames(GetType(colIdx_FK03Uri))
                Select Case colname
                    Case "LINE_1_HIN", "LINE_2_HIN", "ListEnd", "ColCnt" '非抽出列
                    Case Else
                        al.Add(colname)
                End Select
            Next

            ' Each pass shares the same WHERE logic and differs only in table names, the LOG_FL
            ' source, the log-only LOG_FL filter and the MNT_YMD join terms.
            For lIdx As Integer = 0 To 1   ' 0: 通常SQL 1: LogSQL

                Dim HdName As String = ""  ' ヘッダテーブル名
                Dim BdName As String = ""  ' 明細テーブル名

                If lIdx = 0 Then
                    ' 通常SQL時のテーブル設定
                    HdName = "D11_URI_HD"
                    BdName = "D12_URI_BD"
                Else
                    ' LogSQL時のテーブル設定
                    HdName = "DR11_URI_HD_LOG"
                    BdName = "DR12_URI_BD_LOG"

                    ' LogSQLが抽出対象でないならループ抜ける
                    If m_JokenFk03Uri.LogData_Include = False Then
                        ' When the log is not wanted, the loop ends before pass 1, and the final
                        ' assembly below uses only the pass-0 text.
                        tmpSql = ""
                        Exit For
                    Else
                        ' SQl文クリア
                        sbSql.Length = 0
                    End If

                End If

                ' SELECT文
                If m_JokenFk03Uri.topN = True Then
                    ' Each part can carry its own TOP. Combined with the ORDER BY added at the end
                    ' of the pass, each half contributes at most gunyDEN_SEARCH_TOP rows to the
                    ' UNION.
                    sbSql.AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " HIT2.*,  ")
                Else
                    sbSql.AppendLine("SELECT HIT2.*,  ")
                End If

                sbSql.AppendLine("IsNull(LINE_1.HIN_NM1 + ' ' + LINE_1.KIKAKU, '') AS LINE_1_HIN, ")
                sbSql.AppendLine("IsNull(LINE_2.HIN_NM1 + ' ' + LINE_2.KIKAKU, '') AS LINE_2_HIN ")

                sbSql.AppendLine("FROM ")
                sbSql.AppendLine("(")
                sbSql.AppendLine("SELECT ")
                sbSql.AppendLine(" HIT.* ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" ( ")
                ' DISTINCT folds the repeated header rows that the detail INNER JOIN produces when
                ' several details of one slip match, which leaves one row per header.
                sbSql.AppendLine("SELECT DISTINCT ")

                ' ヘッダ検索項目
                For i As Integer = 0 To al.Count - 1
                    ' Example: "D11_DEN_NO" becomes " UH.DEN_NO,". Names without the prefix
                    ' (LOG_FL, KENSYU_NO, SEIBIURI_NO, TAN_RM, INPMAN_RM) are skipped here and
                    ' written explicitly below.
                    Dim strFldName As String = al(i).Replace("D11_", "")
                    If al(i).StartsWith("D11_") Then
                        sbSql.AppendLine(" UH." & strFldName & ",")
                    End If
                Next

                ' Log_FL項目
                If lIdx = 0 Then
                    ' LogData_Join指定時に値をそろえるため、通常SQLはLogDataと並べるために
                    ' 売上は編集可能データであることを示す 0:取消されていない固定とする
                    sbSql.AppendLine(" 0 AS LOG_FL, ")
                Else
                    ' LogSQLは実値
                    sbSql.AppendLine(" UH.LOG_FL AS LOG_FL, ")
                End If


                ' These lookup columns come from LEFT JOINs and are wrapped in ISNULL. A header
                ' without a matching KENSYU or SEIBIURI record or staff member still appears, with
                ' '' in these columns.
                sbSql.AppendLine(" ISNULL(D53.KENSYU_NO, '') AS KENSYU_NO, ")
                sbSql.AppendLine(" ISNULL(D57.SEIBIURI_NO, '') AS SEIBIURI_NO, ")
                sbSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                sbSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" " & HdName & " AS UH ")
                ' The detail join is added only when a condition needs it. Every later condition
                ' on UB depends on this join being present.
                If m_JokenFk03Uri.IsNeedBdJoin Then
                    sbSql.AppendLine(" INNER JOIN " & BdName & " AS UB ON ")
                    sbSql.AppendLine("   UB.DATA_NO = UH.DATA_NO AND ")
                    sbSql.AppendLine("   UB.GYO_SYU_FL = " & genmGyoSyuFl.tuujyou & " AND ")

                    ' In the log tables a header and its details are matched by MNT_YMD as well as
                    ' DATA_NO, so a log header joins only the details saved with that same
                    ' snapshot.
                    If lIdx <> 0 Then
                        sbSql.AppendLine(" UB.MNT_YMD = UH.MNT_YMD AND ")

                    End If

                    sbSql.AppendLine("   UB.KAISYA_CD = '" & gstrKaiCd & "'")

                End If

                ' TK and JG are joined but none of their columns are selected or filtered in this
                ' function.
                sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sbSql.AppendLine("   TK.TOKSK_CD = UH.TOKSK_CD AND ")
                sbSql.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "'")

                sbSql.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
                sbSql.AppendLine("   D53.KENSYU_DATA_NO = UH.KENSYU_DATA_NO AND ")
                sbSql.AppendLine("   D53.KAISYA_CD = '" & gstrKaiCd & "'")

                sbSql.AppendLine(" LEFT JOIN D57_SEIBIURI_HD AS D57 ON ")
                sbSql.AppendLine("   D57.SEIBIURI_DATA_NO = UH.SEIBIURI_DATA_NO AND ")
                sbSql.AppendLine("   D57.KAISYA_CD = '" & gstrKaiCd & "'")

                sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sbSql.AppendLine("   TN1.TAN_CD = UH.TAN_CD AND ")
                sbSql.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "'")

                sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sbSql.AppendLine("   JG.JIGYOU_CD = UH.JIGYOU_CD AND ")
                sbSql.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")

                sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sbSql.AppendLine("   TN2.TAN_CD = UH.INPMAN AND ")
                sbSql.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "'")

                ' Every condition below ends in " AND ", and the company-code term at the end
                ' closes the chain, so a condition can be added or removed without fixing the glue
                ' text.
                sbSql.AppendLine("WHERE ")

                ' The log part keeps only log rows whose LOG_FL equals genmLogKbn.Sakujyo, and
                ' those are the only log rows that can reach the UNION.
                If lIdx <> 0 Then
                    ' ヘッダ  LogSQL用
                    sbSql.AppendLine(" UH.LOG_FL = " & genmLogKbn.Sakujyo & " AND ")
                End If

                ' This exclusion on the detail division code applies only when the detail join
                ' exists.
                If m_JokenFk03Uri.IsNeedBdJoin Then
                    sbSql.AppendLine(" UB.DENKU_CD NOT IN ('961', '971') AND ")
                End If

                If m_JokenFk03Uri.TOKSK_CD.Trim <> "" Then
                    ' Text values pass through ToSqlStr, which doubles single quotes, before they
                    ' are placed inside the SQL literal.
                    sbSql.AppendLine(" UH.TOKSK_CD = '" & ToSqlStr(m_JokenFk03Uri.TOKSK_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.GENBA_CD.Trim <> "" Then
                    sbSql.AppendLine(" UH.GENBA_CD = '" & ToSqlStr(m_JokenFk03Uri.GENBA_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.GENBA_NM_like.Trim <> "" Then
                    sbSql.AppendLine(" (UH.GENBA_NM1 LIKE N'%" & ToSqlStr(m_JokenFk03Uri.GENBA_NM_like.Trim) & "%' OR " _
                                                        & "UH.GENBA_NM2 LIKE N'%" & ToSqlStr(m_JokenFk03Uri.GENBA_NM_like.Trim) & "%') AND ")
                End If
                ' Numeric ranges pass through ToSqlNum. An unparsable value becomes NULL, and a
                ' comparison with NULL matches nothing, so a bad bound returns no rows instead of
                ' malformed SQL.
                If m_JokenFk03Uri.DATA_NO_from.Trim <> "" Then
                    sbSql.AppendLine(" UH.DATA_NO >= " & ToSqlNum(m_JokenFk03Uri.DATA_NO_from.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.DATA_NO_to.Trim <> "" Then
                    sbSql.AppendLine(" UH.DATA_NO <= " & ToSqlNum(m_JokenFk03Uri.DATA_NO_to.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.DEN_NO_from.Trim <> "" Then
                    sbSql.AppendLine(" UH.DEN_NO >= " & ToSqlNum(m_JokenFk03Uri.DEN_NO_from.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.DEN_NO_to.Trim <> "" Then
                    sbSql.AppendLine(" UH.DEN_NO <= " & ToSqlNum(m_JokenFk03Uri.DEN_NO_to.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.JYU_NO_from.Trim <> "" Then
                    ' The value is padded on the left to 9 characters so the string comparison
                    ' behaves like a numeric one for right-aligned codes. For example, "123"
                    ' becomes "      123", which sorts above "       99".
                    sbSql.AppendLine(" UH.JYU_NO >= '" & ToSqlStr(m_JokenFk03Uri.JYU_NO_from.Trim.PadLeft(9)) & "' AND ")
                End If
                If m_JokenFk03Uri.JYU_NO_to.Trim <> "" Then
                    ' A blank UH.JYU_NO sorts below any padded value, so it would pass the "<="
                    ' test. LTRIM(...) <> '' removes such rows from an upper-bounded search.
                    sbSql.AppendLine(" LTRIM(UH.JYU_NO) <> '' AND " & vbCrLf _
                                   & " UH.JYU_NO <= '" & ToSqlStr(m_JokenFk03Uri.JYU_NO_to.Trim.PadLeft(9)) & "' AND ")
                End If
                If m_JokenFk03Uri.KENSYU_NO_from.Trim <> "" Then
                    sbSql.AppendLine(" D53.KENSYU_NO >= " & ToSqlNum(m_JokenFk03Uri.KENSYU_NO_from.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.KENSYU_NO_to.Trim <> "" Then
                    sbSql.AppendLine(" D53.KENSYU_NO <= " & ToSqlNum(m_JokenFk03Uri.KENSYU_NO_to.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.SEIBIURI_NO_from.Trim <> "" Then
                    sbSql.AppendLine(" D57.SEIBIURI_NO >= " & ToSqlNum(m_JokenFk03Uri.SEIBIURI_NO_from.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.SEIBIURI_NO_to.Trim <> "" Then
                    sbSql.AppendLine(" D57.SEIBIURI_NO <= " & ToSqlNum(m_JokenFk03Uri.SEIBIURI_NO_to.Trim) & " AND ")
                End If
                If m_JokenFk03Uri.DEN_YMD_from.Trim <> "" Then
                    sbSql.AppendLine(" UH.DEN_YMD >= '" & ToSqlStr(m_JokenFk03Uri.DEN_YMD_from.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.DEN_YMD_to.Trim <> "" Then
                    sbSql.AppendLine(" UH.DEN_YMD <= '" & ToSqlStr(m_JokenFk03Uri.DEN_YMD_to.Trim) & "' AND ")
                End If

                ' 計上　　-- on  |  off  |  未計上 |  計上済 -----
                ' On,Off      1     |   0    |    1     |    0
                '  On         1     |    0   |     1    |   0
                '  off        0     |    1   |     0    |   1
                'なし        1     |    1   |     1    |   1
                If Not (m_JokenFk03Uri.KEIJO_off AndAlso m_JokenFk03Uri.KEIJO_on) Then
                    ' Select Case True runs the first branch whose flag is True. Only KEIJO_off
                    ' True gives Mi, and only KEIJO_on True gives Sumi. Both flags False match
                    ' neither branch and add no filter, the same as both True.
                    Dim flag As Boolean = True
                    Select Case flag
                        Case m_JokenFk03Uri.KEIJO_off
                            sbSql.AppendLine(" UH.KEIJO_FL = " & genmKeijoFl.Mi & " AND ")
                        Case m_JokenFk03Uri.KEIJO_on
                            sbSql.AppendLine(" UH.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
                    End Select
                End If

                If m_JokenFk03Uri.LastChgYmd_from.Trim() <> "" Then
                    ' The lower bound is the Com06_DayFmt result followed by " 00:00:00", so every
                    ' change from that day onward matches.
                    sbSql.AppendLine(" UH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Uri.LastChgYmd_from.Trim()) & " 00:00:00' AND ")
                End If
                If m_JokenFk03Uri.HAIT_YMD_from.Trim <> "" Then
                    sbSql.AppendLine(" UH.HAIT_YMD >= '" & ToSqlStr(m_JokenFk03Uri.HAIT_YMD_from.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.HAIT_YMD_to.Trim <> "" Then
                    sbSql.AppendLine(" UH.HAIT_YMD <= '" & ToSqlStr(m_JokenFk03Uri.HAIT_YMD_to.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.HAIT_KBN.Trim <> "" Then
                    ' HAIT_KBN reads the detail alias UB, which exists only because a non-empty
                    ' HAIT_KBN makes IsNeedBdJoin return True.
                    sbSql.AppendLine(" UB.HAIT_KBN = '" & ToSqlStr(m_JokenFk03Uri.HAIT_KBN.Trim) & "' AND ")
                End If

                If m_JokenFk03Uri.JIGYOU_CD.Trim <> "" Then
                    sbSql.AppendLine(" UH.JIGYOU_CD = '" & ToSqlStr(m_JokenFk03Uri.JIGYOU_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.BUKA_CD.Trim <> "" Then
                    sbSql.AppendLine(" UH.BUKA_CD = '" & ToSqlStr(m_JokenFk03Uri.BUKA_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.TAN_CD.Trim <> "" Then
                    sbSql.AppendLine(" UH.TAN_CD = '" & ToSqlStr(m_JokenFk03Uri.TAN_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.TEKI_NM_like.Trim <> "" Then
                    sbSql.AppendLine(" UH.TEKI_NM LIKE N'%" & ToSqlStr(m_JokenFk03Uri.TEKI_NM_like.Trim) & "%' AND ")
                End If
                If m_JokenFk03Uri.TOKSK_TNO.Trim <> "" Then
                    sbSql.AppendLine(" UH.TOKSK_TNO = N'" & ToSqlStr(m_JokenFk03Uri.TOKSK_TNO.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.HIN_CD.Trim <> "" Then
                    sbSql.AppendLine(" UB.HIN_CD = '" & ToSqlStr(m_JokenFk03Uri.HIN_CD.Trim) & "' AND ")
                End If
                If m_JokenFk03Uri.KENMEI_like.Trim <> "" Then
                    sbSql.AppendLine(" (UH.KENMEI LIKE N'%" & ToSqlStr(m_JokenFk03Uri.KENMEI_like.Trim) & "%') AND ")
                End If
                If m_JokenFk03Uri.HIN_NM1_like.Trim <> "" Then
                    sbSql.AppendLine(" UB.HIN_NM1 LIKE N'%" & ToSqlStr(m_JokenFk03Uri.HIN_NM1_like.Trim) & "%' AND ")
                End If
                If m_JokenFk03Uri.KIKAKU_like.Trim <> "" Then
                    sbSql.AppendLine(" UB.KIKAKU LIKE N'%" & ToSqlStr(m_JokenFk03Uri.KIKAKU_like.Trim) & "%' AND ")
                End If
                If m_JokenFk03Uri.BIKOU_like.Trim <> "" Then
                    sbSql.AppendLine(" (UB.BIKOU LIKE N'%" & ToSqlStr(m_JokenFk03Uri.BIKOU_like.Trim) & "%') AND ")
                End If
                ' The first Case consumes both "same value" combinations, so only a single True
                ' flag adds a CHECK_MK filter (1 for on, 0 for off).
                Select Case True
                    Case ((m_JokenFk03Uri.MARK_on = True AndAlso m_JokenFk03Uri.MARK_off = True) _
                        OrElse (m_JokenFk03Uri.MARK_on = False AndAlso m_JokenFk03Uri.MARK_off = False))
                    Case m_JokenFk03Uri.MARK_on
                        sbSql.AppendLine(" UB.CHECK_MK = 1 AND ")
                    Case m_JokenFk03Uri.MARK_off
                        sbSql.AppendLine(" UB.CHECK_MK = 0 AND ")
                End Select
                If m_JokenFk03Uri.INPMAN.Trim <> "" Then
                    sbSql.AppendLine(" UH.INPMAN = '" & ToSqlStr(m_JokenFk03Uri.INPMAN.Trim) & "' AND ")
                End If
                ' The last WHERE term has no trailing AND. It completes the chain that every
                ' condition above leaves open.
                sbSql.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine(" ) AS HIT ")
                sbSql.AppendLine(") AS HIT2 ")

                ' The first two detail lines are joined after the DISTINCT header rows are chosen,
                ' so these joins cannot create duplicate headers. GYO_SYU_FL limits them to
                ' genmGyoSyuFl.tuujyou lines.
                sbSql.AppendLine(" LEFT JOIN " & BdName & " AS LINE_1 ON ")                 '明細1行目
                sbSql.AppendLine("   LINE_1.LINE_NO = 1 AND ")
                sbSql.AppendLine("   LINE_1.GYO_SYU_FL = " & genmGyoSyuFl.tuujyou & " AND ")
                ' For log rows the line must come from the same MNT_YMD snapshot as the header,
                ' otherwise items from another saved version of the slip could appear.
                If lIdx <> 0 Then
                    ' 明細テーブル(LogData)が抽出対象の場合は結合条件に変更日時を入れる
                    sbSql.AppendLine(" LINE_1.MNT_YMD = HIT2.MNT_YMD AND ")

                End If
                sbSql.AppendLine("   LINE_1.DATA_NO = HIT2.DATA_NO AND ")
                sbSql.AppendLine("   LINE_1.KAISYA_CD = '" & gstrKaiCd & "' ")

                sbSql.AppendLine(" LEFT JOIN " & BdName & " AS LINE_2 ON ")                 '明細2行目
                sbSql.AppendLine("   LINE_2.LINE_NO = 2 AND ")
                sbSql.AppendLine("   LINE_2.GYO_SYU_FL = " & genmGyoSyuFl.tuujyou & " AND ")
                If lIdx <> 0 Then
                    ' 明細テーブル(LogData)が抽出対象の場合は結合条件に変更日時を入れる
                    sbSql.AppendLine(" LINE_2.MNT_YMD = HIT2.MNT_YMD AND ")

                End If
                sbSql.AppendLine("   LINE_2.DATA_NO = HIT2.DATA_NO AND ")
                sbSql.AppendLine("   LINE_2.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' LogDataありかつTOP指定の場合のみORDER BYを入れる
                If m_JokenFk03Uri.topN = True AndAlso m_JokenFk03Uri.LogData_Include = True Then
                    ' An inner ORDER BY is written only with TOP and only in the UNION case.
                    ' Without TOP, SQL Server rejects ORDER BY inside a derived or combined query.
                    ' In the non-log case, the ORDER BY is appended after the loop instead.
                    sbSql.AppendLine("ORDER BY ")
                    Select Case m_JokenFk03Uri.SortField
                        Case genmFK03UriSort.DEN_YMD
                            ' 伝票日付順
                            If Not m_JokenFk03Uri.SortAsc Then
                                sbSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                            Else
                                sbSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                            End If
                        Case genmFK03UriSort.CHG_YMD
                            If Not m_JokenFk03Uri.SortAsc Then
                                sbSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.DATA_NO DESC ")
                            Else
                                sbSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.DATA_NO ASC ")
                            End If
                        Case Else
                            If Not m_JokenFk03Uri.SortAsc Then
                                sbSql.AppendLine(" HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                            Else
                                sbSql.AppendLine(" HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                            End If
                    End Select
                End If

                ' LogSQL_Old receives the pass-0 (current-table) text and tmpSql the pass-1 (log)
                ' text. Both are assembled after the loop.
                If lIdx = 0 Then
                    ' 通常SQL
                    LogSQL_Old = sbSql.ToString
                Else
                    ' LogSQL
                    tmpSql = sbSql.ToString
                End If

            Next

            ' あらかじめLogSQLありなしに基づいて、SQLを生成しておく
            If m_JokenFk03Uri.LogData_Include = True Then

                ' The two parts are wrapped as UHA so that one outer TOP and ORDER BY rank current
                ' and log rows together. For example, with TOP 100 each half yields up to 100 rows
                ' and the outer query keeps the best 100 of up to 200.
                sbSql.Length = 0

                ' LogSQLありの場合、LogSQL混在させる
                ' SQL作成
                If m_JokenFk03Uri.topN = True Then
                    sbSql.AppendLine("SELECT " & If(m_JokenFk03Uri.topN = True, "TOP " & gunyDEN_SEARCH_TOP & " ", ""))
                Else
                    sbSql.AppendLine("SELECT ")
                End If
                sbSql.AppendLine(" UHA.* ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" (")
                sbSql.AppendLine("(" & LogSQL_Old & ")")
                sbSql.AppendLine(" UNION ALL ")
                sbSql.AppendLine("(" & tmpSql & ")")
                sbSql.AppendLine(" ) AS UHA ")
                ' The outer sort repeats the same column choice as the inner one, using the UHA
                ' alias. DATA_NO remains the final tie-breaker.
                sbSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Uri.SortField
                    Case genmFK03UriSort.DEN_YMD
                        ' 伝票日付順
                        If Not m_JokenFk03Uri.SortAsc Then
                            sbSql.AppendLine(" UHA.DEN_YMD DESC, UHA.DEN_NO DESC, UHA.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" UHA.DEN_YMD ASC, UHA.DEN_NO ASC, UHA.DATA_NO ASC ")
                        End If
                    Case genmFK03UriSort.CHG_YMD
                        If Not m_JokenFk03Uri.SortAsc Then
                            sbSql.AppendLine(" UHA.CHG_YMD DESC, UHA.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" UHA.CHG_YMD ASC, UHA.DATA_NO ASC ")
                        End If
                    Case Else
                        If Not m_JokenFk03Uri.SortAsc Then
                            sbSql.AppendLine(" UHA.DEN_NO DESC, UHA.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" UHA.DEN_NO ASC, UHA.DATA_NO ASC ")
                        End If
                End Select
            Else
                ' LogSQLが無い場合は通常SQLしか実行されない
                sbSql.Length = 0
                ' Without the log, the pass-0 query is used as it stands. Its outermost alias is
                ' HIT2, so the ORDER BY refers to HIT2 columns.
                sbSql.AppendLine(LogSQL_Old)
                sbSql.AppendLine("ORDER BY ")
                Select Case m_JokenFk03Uri.SortField
                    Case genmFK03UriSort.DEN_YMD
                        ' 伝票日付順
                        If Not m_JokenFk03Uri.SortAsc Then
                            sbSql.AppendLine(" HIT2.DEN_YMD DESC, HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" HIT2.DEN_YMD ASC, HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                        End If
                    Case genmFK03UriSort.CHG_YMD
                        If Not m_JokenFk03Uri.SortAsc Then
                            sbSql.AppendLine(" HIT2.CHG_YMD DESC, HIT2.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" HIT2.CHG_YMD ASC, HIT2.DATA_NO ASC ")
                        End If
                    Case Else
                        If Not m_JokenFk03Uri.SortAsc Then
                            sbSql.AppendLine(" HIT2.DEN_NO DESC, HIT2.DATA_NO DESC ")
                        Else
                            sbSql.AppendLine(" HIT2.DEN_NO ASC, HIT2.DATA_NO ASC ")
                        End If
                End Select
            End If

            ' PO_Sql stays "" on every error path because it is cleared at the start and set only
            ' here.
            PO_Sql = sbSql.ToString

            Rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod().ReflectedType.ToString() + vbCrLf + _
                        sf.GetMethod().Name

        End Try

        Return Rtn

    End Function

    ' SQL文字列リテラル用に単一引用符をエスケープする
    Private Function ToSqlStr(ByVal PI_Value As String) As String
        ' Doubles each single quote. For example, O'Neil becomes O''Neil, which stays a single
        ' literal inside the quotes the caller adds.
        Return PI_Value.Replace("'", "''")
    End Function

    ' SQL数値用に数値以外の値を除外する
    Private Function ToSqlNum(ByVal PI_Value As String) As String
        Dim lngValue As Long
        ' Returns the parsed value in normalized form, so "007" becomes "7". Anything
        ' Long.TryParse rejects, such as "12a" or a value beyond the Long range, becomes NULL.
        If Long.TryParse(PI_Value, lngValue) Then
            Return lngValue.ToString()
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' Copies one result row into PO_Struct by column name. Every column read here must exist in
    ''' the row and be non-NULL, because CInt, CStr and CType throw on DBNull.
    ''' </summary>
    Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Uri)

        ' All fields are reset first, so if a conversion throws partway through, the fields not
        ' yet assigned hold the Initialize defaults and not values from a previous row.
        PO_Struct.Initialize()

        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        ' Trim removes the padding the database keeps, such as the left padding on JYU_NO, so "
        ' 123" is stored as "123".
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
        PO_Struct.GENBA_NM1 = CStr(PI_dr("GENBA_NM1")).Trim
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), genmGenKakeFl)
        PO_Struct.SIME_TYPE = CType(PI_dr("SIME_TYPE"), genmSimeType)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), genmTaxProcFl)
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.KENSYU_DATA_NO = CInt(PI_dr("KENSYU_DATA_NO"))
        PO_Struct.KENSYU_NO = CStr(PI_dr("KENSYU_NO")).Trim
        PO_Struct.SEIBIURI_DATA_NO = CInt(PI_dr("SEIBIURI_DATA_NO"))
        PO_Struct.SEIBIURI_NO = CStr(PI_dr("SEIBIURI_NO")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr("KEIJO_FL"), genmKeijoFl)
        ' LOG_FL is 0 for rows from the current tables because the SQL returns that constant. Log
        ' rows carry the stored value, which the WHERE clause limits to genmLogKbn.Sakujyo.
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), genmLogKbn)

    End Sub

End Module
