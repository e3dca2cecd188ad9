' Opens a modal order-detail search window and returns the rows the user picked, and builds the
' SQL query that window searches with. ShowSansyo creates OrderDetailSearchForm once and keeps it
' in m_SansyoForm for later calls. On each call it copies the caller's default codes into the
' form's text boxes, shows it modally, and reads the outcome from m_SansyoInfo, which it resets
' before the dialog and reads after it. EndSansyo closes and releases the form from outside, and
' ShowSansyo disposes that released instance once ShowDialog returns. MakeSqlRead_FK03JyuMei2
' turns the conditions held in m_JokenFk03JyuMei2 into a SELECT over D06_JYU_HD and D07_JYU_BD, so
' every string field of those conditions must be filled, as Initialize does, before it runs.
Option Strict Off
Option Explicit On
Public Module OrderDetailSearch

    ''' <summary>
    ''' Used as the caption of the error message box that ShowSansyo shows.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK03JyuMei2"


#Region "１．公開データ定義"

    ''' <summary>
    ''' 条件結果返却用に定義
    ''' </summary>
    ''' <remarks></remarks>
    Public m_SansyoForm As OrderDetailSearchForm

    ''' <summary>
    ''' 条件結果返却用に定義
    ''' </summary>
    ''' <remarks></remarks>
    Public m_SansyoInfo As gtypFK03JyuMei2Info

    ''' <summary>
    ''' 検索条件入力用に定義
    ''' </summary>
    ''' <remarks></remarks>
    Public m_JokenFk03JyuMei2 As gtypFK03JyuMei2_Joken


    'Spread用
    Public Enum genmFK03JyuMei2Sort
        ''' <summary>
        ''' Ordinal values are 0, 1 and 2. MakeSqlRead_FK03JyuMei2 sorts by HAIT_YMD or CHG_YMD for
        ''' the first two and by JYU_NO for anything else. A condition structure that was never
        ''' initialized holds 0 here, which means HAIT_YMD.
        ''' </summary>
        HAIT_YMD
        CHG_YMD
        JYU_NO
    End Enum

    ''' <summary>
    ''' 条件用 （受注状態）
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum genmFK03JyuMei2_JyuStateBit
        ''' <summary>
        ''' Each state has its own bit so states can be combined. Any is 15 = 1+2+4+8, all four
        ''' states, and SitIgai is 7 = 1+2+4, every state except Sit (8). Lock uses 128, a bit clear
        ''' of all of these.
        ''' </summary>
        Mit = 1
        Jyu = 2
        Yyk = 4
        Sit = 8
        Any = 15
        SitIgai = 7
        Lock = 128
    End Enum

    ''' <summary>
    ''' 条件用 （出荷フラグ）
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum genmFK03JyuMei2_SyukkaFlBit
        ''' <summary>
        ''' Mi, All and Any take the separate bits 1, 2 and 4, and Lock again uses 128, so it can be
        ''' OR-ed with any of them.
        ''' </summary>
        Mi = 1
        All = 2
        Any = 4
        Lock = 128
    End Enum

    ''' <summary>
    ''' Members before ColCnt are the visible sheet columns with indexes 0 to 13, so ColCnt equals
    ''' 14, their count. The hidden members after it take 15 to 21, and ListEnd is 22.
    ''' MakeSqlRead_FK03JyuMei2 also reads these names to build its SELECT list, so adding, removing
    ''' or renaming a member changes the generated SQL.
    ''' </summary>
    Public Enum colIdx_FK03JyuMei2
        D06_MIT_NO      '未
        D06_JYU_NO      '受注№
        D07_LINE_NO     '行№
        D07_HIN_CD      '品名CD
        D07_HIN_NM1     '品名
        D07_KIKAKU      '規格名称   
        D06_TOKSK_NM1   '取引先
        D06_TOKSK_NM2   '取引先2
        D06_GENBA_NM1   '現場名称
        ''' <summary>
        ''' Members without a D06_ or D07_ prefix, such as this one, TAN_RM and INPMAN_RM, get no
        ''' column from the name loop. The query supplies them as ISNULL aliases instead; for
        ''' example, TAN_RM comes from TN1.TAN_RM.
        ''' </summary>
        SIRSK_RM        '返品先名称
        TAN_RM          '担当者名
        D06_TOKSK_TNO   '電話番号
        INPMAN_RM       '入力者
        D06_CHG_YMD     '最終変更日時
        ColCnt          '内部処理用＞シート項目数
        '---内部情報（非表示）--
        D06_TOKSK_CD
        D06_START_YMD
        D06_GENBA_CD
        D06_JDATA_NO
        D07_JMEI_SEQ
        D07_HENK_YMD
        D07_SIRSK_CD
        ListEnd
    End Enum

    ''' <summary>
    ''' 条件用 （FK03_JYU_MEI_2）
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03JyuMei2_Joken
        ''' <summary>
        ''' Every string field must be non-Nothing before MakeSqlRead_FK03JyuMei2 runs, because each
        ''' is read through .Trim. A Nothing field throws, and that function catches it and returns
        ''' -255. An empty or blank field adds no condition.
        ''' </summary>
        Public JDATA_NO As String
        Public OrderNoFilter As String
        ''' <summary>
        ''' DEN_YMD_from and SlipDateTo form an inclusive range on JH.DEN_YMD and reach SQL as
        ''' quoted text with no date conversion; the START_YMD and HAIT_YMD pairs work the same way.
        ''' </summary>
        Public DEN_YMD_from As String
        Public SlipDateTo As String
        Public TOKSK_CD As String
        Public GENBA_CD As String
        Public GENBA_NM_like As String
        Public LastChgYmd_from As String
        Public START_YMD_from As String
        Public START_YMD_to As String
        Public HAIT_YMD_from As String
        Public HAIT_YMD_to As String
        Public BusinessCodeFilter As String
        Public BUKA_CD As String
        Public TAN_CD As String
        Public TEKI_NM_like As String
        Public TOKSK_TNO As String
        Public KENMEI_like As String
        Public INPMAN As String
        ''' <summary>
        ''' ShipmentPartialFlag and SYUKKA_FL_all work as a pair: the shipment condition is added
        ''' only when exactly one of them is True.
        ''' </summary>
        Public ShipmentPartialFlag As Boolean
        Public SYUKKA_FL_all As Boolean
        Public ProductCodeFilter As String
        Public HIN_NM1_like As String
        Public KIKAKU_like As String
        Public BIKOU_like As String
        Public ProductTypeCodeFilter As String
        Public SIRSK_CD As String
        Public HAIT_KBN As String
        ''' <summary>
        ''' MARK_on and MARK_off also work as a pair: both True or both False leave CHECK_MK
        ''' unfiltered.
        ''' </summary>
        Public MARK_on As Boolean
        Public MARK_off As Boolean
        Public chkOnlyCar As Boolean
        ''' <summary>
        ''' Top100Only puts TOP 100 on the outer query, which carries the ORDER BY, so the first 100
        ''' rows in the chosen sort order come back.
        ''' </summary>
        Public Top100Only As Boolean
        Public SortField As genmFK03JyuMei2Sort
        Public SortAsc As Boolean
        ''' <summary>
        ''' Clears every text condition, and sets both shipment flags and both mark flags True so
        ''' neither of those filters is added. chkOnlyCar and Top100Only are also set True, so a
        ''' default search keeps only rows whose product master has the Car KIZAI_FL value and
        ''' returns at most 100 of them, sorted by JYU_NO ascending.
        ''' </summary>
        Public Sub Initialize()
            JDATA_NO = ""
            OrderNoFilter = ""
            DEN_YMD_from = ""
            SlipDateTo = ""
            TOKSK_CD = ""
            GENBA_CD = ""
            GENBA_NM_like = ""
            LastChgYmd_from = ""
            START_YMD_from = ""
            START_YMD_to = ""
            HAIT_YMD_from = ""
            HAIT_YMD_to = ""
            BusinessCodeFilter = ""
            BUKA_CD = ""
            TAN_CD = ""
            TEKI_NM_like = ""
            TOKSK_TNO = ""
            KENMEI_like = ""
            INPMAN = ""
            ShipmentPartialFlag = True
            SYUKKA_FL_all = True
            ProductCodeFilter = ""
            HIN_NM1_like = ""
            KIKAKU_like = ""
            ProductTypeCodeFilter = ""
            BIKOU_like = ""
            SIRSK_CD = ""
            HAIT_KBN = ""
            MARK_on = True
            MARK_off = True
            chkOnlyCar = True
            Top100Only = True
            SortField = genmFK03JyuMei2Sort.JYU_NO
            SortAsc = True
        End Sub
    End Structure

    ''' <summary>
    ''' 条件結果返却用　(FK03_JYU_MEI_2)
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure OrderDetailRow
        ''' <summary>
        ''' One selected detail row handed back to the caller of ShowSansyo. JDATA_NO, JMEI_SEQ and
        ''' LINE_NO are numbers; codes and dates are kept as strings.
        ''' </summary>
        Public CompanyCode As String
        Public JDATA_NO As Integer
        Public OrderNo As String
        Public JMEI_SEQ As Integer
        Public LINE_NO As Integer
        Public TOKSK_CD As String
        Public GENBA_CD As String
        Public START_YMD As String
        Public ProductCode As String
        Public Spec As String
        Public HENK_YMD As String
        Public SIRSK_CD As String
        ''' <summary>
        ''' Sets numbers to 0 and strings to empty, so a reused value carries nothing over from an
        ''' earlier row.
        ''' </summary>
        Public Sub Initialize()
            CompanyCode = ""
            JDATA_NO = 0
            OrderNo = ""
            JMEI_SEQ = 0
            LINE_NO = 0
            TOKSK_CD = ""
            START_YMD = ""
            GENBA_CD = ""
            ProductCode = ""
            Spec = ""
            HENK_YMD = ""
            SIRSK_CD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 条件結果返却用　(FK03_JYU_MEI_2)
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03JyuMei2Info
        ''' <summary>
        ''' When IsSelected is True, ShowSansyo gives SelData back to its caller by reference.
        ''' EndSansyo sets LetFormClose just before it closes the form.
        ''' </summary>
        Public SelData As List(Of OrderDetailRow)
        Public IsSelected As Boolean
        Public LetFormClose As Boolean

        ''' <summary>
        ''' パブリック変数を初期化
        ''' </summary>
        ''' <remarks>重要＞必ず初期化処理を入れること</remarks>
        Public Sub Initialize()
            ' A new list is allocated rather than the old one cleared, so this reset does not
            ' empty a list that an earlier ShowSansyo call returned.
            Me.SelData = New List(Of OrderDetailRow)
            Me.IsSelected = False
            Me.LetFormClose = False
        End Sub
    End Structure

    ''' <summary>
    ''' 初期条件受入用
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure gtypFK03JyuMei2InitialCond
        ''' <summary>
        ''' Carries the defaults into the OrderDetailSearchForm constructor only when ShowSansyo
        ''' first creates the form. Later calls with the cached form write the text boxes directly
        ''' instead.
        ''' </summary>
        Public Default_SyukkaFl As Integer
        Public Default_SirskCd As String
        Public Default_JyuNo As String
        Public Default_TokskCd As String
        Public Default_GenbaCd As String
    End Structure


#End Region

#Region "２．機能"

    ''' <summary>
    ''' 参照画面を表示し、選択されたデータを返却する
    ''' </summary>
    ''' <param name="PO_SelData">選択データ</param>
    ''' <returns>ステータス（0:正常終了 100:キャンセル マイナス:エラー）</returns>
    ''' <remarks></remarks>
    Public Function ShowSansyo(ByRef PI_OwnerForm As Form,
                                  ByVal PI_Default_JyuState As Integer,
                                  ByVal PI_Default_SyukkaFl As Integer,
                                  ByRef PO_SelData As List(Of OrderDetailRow),
                                  Optional ByVal PI_Default_SirskCd As String = "",
                                  Optional ByVal PI_Default_JyuNo As String = "",
                                  Optional ByVal PI_Default_TokskCd As String = "",
                                  Optional ByVal PI_Default_GenbaCd As String = ""
                                  ) As Integer

        Dim sErrInfo As String = ""
        ' Starts at -255 so that an early exit or an exception leaves the failure status. The
        ' Finally block tests this status to decide whether to discard the form.
        Dim iRtn As Integer = -255
        Try
            sErrInfo = ""
            '返却用を切り替え
            PO_SelData.Clear()

            ' Reset before the dialog so that an IsSelected or SelData left from an earlier call
            ' cannot be returned again. The caller's PO_SelData, cleared just above, must not be
            ' Nothing, or the call ends with -255.
            m_SansyoInfo.Initialize()

            ' The form is built only once and then kept in m_SansyoForm, so InitialCond is used
            ' only for that first construction.
            If m_SansyoForm Is Nothing Then

                '初期条件をセット
                Dim InitialCond As gtypFK03JyuMei2InitialCond = Nothing
                InitialCond.Default_SyukkaFl = PI_Default_SyukkaFl
                InitialCond.Default_SirskCd = PI_Default_SirskCd
                InitialCond.Default_JyuNo = PI_Default_JyuNo
                InitialCond.Default_TokskCd = PI_Default_TokskCd
                InitialCond.Default_GenbaCd = PI_Default_GenbaCd

                m_SansyoForm = New OrderDetailSearchForm(InitialCond)
                ' If the form sets DialogResult to Abort while it is being constructed, the call
                ' returns -255 with no message, because sErrInfo is still empty. The Finally block
                ' then disposes the form and clears m_SansyoForm, so the next call builds a new
                ' one.
                If m_SansyoForm.DialogResult = DialogResult.Abort Then
                    Exit Try
                End If
            End If

            '検索条件をセット
            If m_SansyoForm.txtSirskCd.Text <> PI_Default_SirskCd Then
                ' Because the form is reused, only a default that differs from what the box
                ' already shows is written. Each such change also blanks the form's m_sSql, and
                ' the three code boxes get CdCheck after their new text.
                m_SansyoForm.txtSirskCd.Text = PI_Default_SirskCd
                m_SansyoForm.txtSirskCd.CdCheck()
                m_SansyoForm.m_sSql = ""
            End If
            If m_SansyoForm.txtJyuNo.Text <> PI_Default_JyuNo Then
                ' Unlike the three code boxes, the order number box gets no CdCheck call.
                m_SansyoForm.txtJyuNo.Text = PI_Default_JyuNo
                m_SansyoForm.m_sSql = ""
            End If
            If m_SansyoForm.txtTokskCd.Text <> PI_Default_TokskCd Then
                m_SansyoForm.txtTokskCd.Text = PI_Default_TokskCd
                m_SansyoForm.txtTokskCd.CdCheck()
                m_SansyoForm.m_sSql = ""
            End If
            If m_SansyoForm.txtGenbaCd.Text <> PI_Default_GenbaCd Then
                m_SansyoForm.txtGenbaCd.Text = PI_Default_GenbaCd
                m_SansyoForm.txtGenbaCd.CdCheck()
                m_SansyoForm.m_sSql = ""
            End If

            '画面表示
            Dim frmShown As OrderDetailSearchForm = m_SansyoForm
            ' Blocks until the dialog closes. A WinForms form shown with ShowDialog is hidden on
            ' close, not disposed, which lets the same instance be shown again next call. frmShown
            ' holds the reference because EndSansyo may set m_SansyoForm to Nothing while the
            ' dialog is open.
            m_SansyoForm.ShowDialog(PI_OwnerForm)
            ' A form closed and released by EndSansyo during the dialog is disposed here.
            If m_SansyoForm IsNot frmShown Then
                frmShown.Dispose()
            End If

            If m_SansyoInfo.IsSelected Then
                ' Because PO_SelData is ByRef, the caller's variable is pointed at
                ' m_SansyoInfo.SelData itself; the list that was passed in stays empty.
                PO_SelData = m_SansyoInfo.SelData
                iRtn = 0
            Else
                ' 100 is the cancel status whenever IsSelected stays False, including when
                ' EndSansyo closed the form.
                iRtn = 100
            End If

        Catch ex As Exception
            ' Frame 0 of the StackTrace is this method, so the message names ShowSansyo and its
            ' declaring type below the exception text.
            Dim st As New StackTrace()
            Dim method As System.Reflection.MethodBase = st.GetFrame(0).GetMethod()
            sErrInfo = ex.Message & vbCrLf & vbCrLf _
                        & method.ReflectedType.ToString() & vbCrLf _
                        & method.Name

        Finally
            ' Only a failure status discards the cached form; after 0 or 100 the form stays for
            ' reuse. The inner Try absorbs the exception thrown when m_SansyoForm is already
            ' Nothing.
            If iRtn < 0 Then
                Try
                    m_SansyoForm.Dispose()
                    m_SansyoForm = Nothing
                Catch ex As Exception
                End Try
            End If

            ' sErrInfo is only filled by the Catch block, so the message appears only when an
            ' exception occurred.
            If sErrInfo <> "" Then
                MessageBox.Show(sErrInfo, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' 参照用フォームの早期終了対応メソッド
    ''' </summary>
    ''' <remarks>早期終了処理を外部から動かす入口になる</remarks>
    Public Sub EndSansyo()
        ' Exceptions from Close are swallowed, and with no form open the call does nothing.
        Try
            If m_SansyoForm IsNot Nothing Then
                ' The flag is set before Close so it is already True while the form closes.
                ' Clearing m_SansyoForm afterwards lets ShowSansyo see a changed reference and
                ' dispose the closed form, and makes the next ShowSansyo build a new one.
                m_SansyoInfo.LetFormClose = True
                m_SansyoForm.Close()
                m_SansyoForm = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a SQL string literal; for example, a'b
    ''' becomes a''b. Nothing is returned unchanged. Percent and underscore are not touched, so
    ''' inside the LIKE patterns below they still act as wildcards.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then
            Return value
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the search SQL from m_JokenFk03JyuMei2 and the company code gstrKaiCd. It returns 0
    ''' with the text in PO_Sql, or -255 with PO_ErrMsg set if anything throws, in which case PO_Sql
    ''' stays empty. The query is a derived table HIT, holding the joined and filtered rows, inside
    ''' an outer SELECT that adds TOP and ORDER BY.
    ''' </summary>
    Public Function MakeSqlRead_FK03JyuMei2(ByRef PO_Sql As String,
                                          ByRef PO_ErrMsg As String
                   ) As Integer
        Dim sbSql As New System.Text.StringBuilder()
        Dim rtn As Integer = -255
        Dim sSql_HIT As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            Dim lstURI As New List(Of String)

            ' Collects the enum member names in declaration order, leaving out the two bookkeeping
            ' members, so the SELECT list follows colIdx_FK03JyuMei2.
            For Each sColNm As String In System.Enum.GetNames(GetType(colIdx_FK03JyuMei2))
                If sColNm <> "ListEnd" AndAlso sColNm <> "ColCnt" Then
                    lstURI.Add(sColNm)
                End If
            Next

            Dim sTbl1 As String = ""
            Dim sTbl2 As String = ""
            sTbl1 = "D06_JYU_HD"
            sTbl2 = "D07_JYU_BD"
            '-------------------------------------------
            ' SELECT
            '-------------------------------------------

            sbSql.Length = 0

            ' TOP goes on the outer query so the limit applies after the ORDER BY that is appended
            ' at the end.
            If m_JokenFk03JyuMei2.Top100Only Then
                sbSql.AppendLine("SELECT TOP 100 HIT.* ")
            Else
                sbSql.AppendLine("SELECT HIT.*  ")
            End If

            sbSql.AppendLine("FROM ")

            sbSql.AppendLine(" ( ")

            sbSql.AppendLine("SELECT ")

            ' Every generated column ends with a comma. The ISNULL list and HAIT_YMD that follow
            ' must come next, and the last entry has no comma.
            For i = 0 To lstURI.Count - 1

                ' The prefix picks the table alias and is then stripped; for example, D07_HIN_CD
                ' becomes JB.HIN_CD and D06_CHG_YMD becomes JH.CHG_YMD. Names with neither prefix
                ' add nothing here.
                If lstURI.Item(i).StartsWith("D06_") Then

                    Dim sTokLstNM As String = lstURI.Item(i).Replace("D06_", "")

                    sbSql.AppendLine(" " + "JH" + "." + sTokLstNM + ",")

                ElseIf lstURI.Item(i).StartsWith("D07_") Then
                    Dim sTokLstNM As String = lstURI.Item(i).Replace("D07_", "")

                    sbSql.AppendLine(" " + "JB" + "." + sTokLstNM + ",")
                End If
            Next

            ' A name from a LEFT JOINed master is NULL when no master row matches, and ISNULL
            ' turns it into an empty string. JH.HAIT_YMD ends the list without a comma and is the
            ' column that the HAIT_YMD sort uses.
            sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            sbSql.AppendLine(" ISNULL(SK.SIRSK_RM, '') AS SIRSK_RM, ")
            sbSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
            sbSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM, ")
            sbSql.AppendLine(" JH.HAIT_YMD ")

            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" " + sTbl1 + " AS JH ")

            ' The detail join repeats the GYO_SYU_FL and company tests, so only Normal detail
            ' lines of the current company are paired with a header.
            sbSql.AppendLine(" INNER JOIN " + sTbl2 + " AS JB ON ")

            sbSql.AppendLine("   JB.JDATA_NO = JH.JDATA_NO AND ")

            sbSql.AppendLine("   JB.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Normal & " AND ")
            sbSql.AppendLine("   JB.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "'")

            ' Masters are LEFT JOINed on code plus company, so a detail row with no matching
            ' master still appears, with empty names.
            sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sbSql.AppendLine("  (TK.TOKSK_CD = JH.TOKSK_CD AND ")
            sbSql.AppendLine("   TK.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "') ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
            sbSql.AppendLine("  (TN1.TAN_CD = JH.TAN_CD AND ")
            sbSql.AppendLine("   TN1.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "') ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            sbSql.AppendLine("  (TN2.TAN_CD = JH.INPMAN AND ")
            sbSql.AppendLine("   TN2.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "') ")
            sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            sbSql.AppendLine("  (SK.SIRSK_CD = JB.SIRSK_CD AND ")
            sbSql.AppendLine("   SK.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "') ")
            ' HN adds no column; it is joined only for the KIZAI_FL test under chkOnlyCar. That
            ' test in WHERE drops rows with no product master, because NULL never equals the Car
            ' value.
            sbSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            sbSql.AppendLine("  (HN.HIN_CD = JB.HIN_CD AND ")
            sbSql.AppendLine("   HN.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "') ")

            ' Every condition below ends in AND, and the company test on JH.KAISYA_CD comes last
            ' without one, so the chain is closed whichever optional conditions were added.
            sbSql.AppendLine("WHERE ")

            sbSql.AppendLine(" JB.DENKU_CD NOT IN ('961', '971', '490') AND ")

            sbSql.AppendLine(" JB.GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Normal & " AND ")

            '＜検索条件＞
            If m_JokenFk03JyuMei2.TOKSK_CD.Trim <> "" Then
                ' Each optional condition is added only when its trimmed field is non-blank, and
                ' the trimmed value is the one compared.
                sbSql.AppendLine(" JH.TOKSK_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.TOKSK_CD.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.DEN_YMD_from.Trim <> "" Then
                sbSql.AppendLine(" JH.DEN_YMD >= '" & EscapeSqlText(m_JokenFk03JyuMei2.DEN_YMD_from.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.SlipDateTo.Trim <> "" Then
                sbSql.AppendLine(" JH.DEN_YMD <= '" & EscapeSqlText(m_JokenFk03JyuMei2.SlipDateTo.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.GENBA_CD.Trim <> "" Then
                sbSql.AppendLine(" JH.GENBA_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.GENBA_CD.Trim) & "' AND ")
            End If

            ' The two name columns are OR-ed inside parentheses so the OR does not absorb the
            ' surrounding AND terms. N'...' makes the pattern a Unicode literal, and the % on both
            ' sides turns it into a contains match.
            If m_JokenFk03JyuMei2.GENBA_NM_like.Trim <> "" Then
                sbSql.AppendLine(" (JH.GENBA_NM1 LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.GENBA_NM_like.Trim) & "%' OR " &
                                    "JH.GENBA_NM2 LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.GENBA_NM_like.Trim) & "%') AND ")
            End If

            If m_JokenFk03JyuMei2.JDATA_NO.Trim <> "" Then
                sbSql.AppendLine(" JH.JDATA_NO = '" & EscapeSqlText(m_JokenFk03JyuMei2.JDATA_NO.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.OrderNoFilter.Trim <> "" Then
                ' The trimmed order number is left-padded with spaces to nine characters, so 123
                ' becomes six spaces followed by 123, and it matches only a JYU_NO held as that
                ' padded string. Input of nine or more characters is used as is.
                sbSql.AppendLine(" JH.JYU_NO = '" & EscapeSqlText(m_JokenFk03JyuMei2.OrderNoFilter.Trim.PadLeft(9)) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.SIRSK_CD.Trim <> "" Then
                sbSql.AppendLine(" JB.SIRSK_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.SIRSK_CD.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.ProductCodeFilter.Trim <> "" Then
                sbSql.AppendLine(" JB.HIN_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.ProductCodeFilter.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.HIN_NM1_like.Trim <> "" Then
                sbSql.AppendLine(" JB.HIN_NM1 LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.HIN_NM1_like.Trim) & "%' AND ")
            End If

            If m_JokenFk03JyuMei2.KIKAKU_like.Trim <> "" Then
                sbSql.AppendLine(" JB.KIKAKU LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.KIKAKU_like.Trim) & "%' AND ")
            End If

            If m_JokenFk03JyuMei2.chkOnlyCar Then
                sbSql.AppendLine(" HN.KIZAI_FL = " & FKDef.genmKizaiFl.Car & " AND ")
            End If

            If m_JokenFk03JyuMei2.LastChgYmd_from.Trim <> "" Then
                ' The date goes through Com06_DayFmt and gets a 00:00:00 time, so CHG_YMD is
                ' compared from the start of that day onward.
                sbSql.AppendLine(" JH.CHG_YMD >= '" & EscapeSqlText(Com06_DayFmt(m_JokenFk03JyuMei2.LastChgYmd_from.Trim)) & " 00:00:00' AND ")
            End If

            If m_JokenFk03JyuMei2.START_YMD_from.Trim <> "" Then
                sbSql.AppendLine(" JH.START_YMD >= '" & EscapeSqlText(m_JokenFk03JyuMei2.START_YMD_from.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.START_YMD_to.Trim <> "" Then
                sbSql.AppendLine(" JH.START_YMD <= '" & EscapeSqlText(m_JokenFk03JyuMei2.START_YMD_to.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.HAIT_YMD_from.Trim <> "" Then
                sbSql.AppendLine(" JH.HAIT_YMD >= '" & EscapeSqlText(m_JokenFk03JyuMei2.HAIT_YMD_from.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.HAIT_YMD_to.Trim <> "" Then
                sbSql.AppendLine(" JH.HAIT_YMD <= '" & EscapeSqlText(m_JokenFk03JyuMei2.HAIT_YMD_to.Trim) & "' AND ")
            End If

            ' Case by case: both True or both False add nothing; only ShipmentPartialFlag keeps
            ' rows whose SYUKKA_FL is not All; only SYUKKA_FL_all keeps rows where it is All.
            If (m_JokenFk03JyuMei2.ShipmentPartialFlag <> m_JokenFk03JyuMei2.SYUKKA_FL_all) Then
                Select Case True
                    Case m_JokenFk03JyuMei2.ShipmentPartialFlag
                        sbSql.AppendLine(" JB.SYUKKA_FL <> " & FKDef.genmSyukkaFl.All & " AND ")
                    Case m_JokenFk03JyuMei2.SYUKKA_FL_all
                        sbSql.AppendLine(" JB.SYUKKA_FL = " & FKDef.genmSyukkaFl.All & " AND ")
                End Select
            End If

            If m_JokenFk03JyuMei2.HAIT_KBN.Trim <> "" Then
                sbSql.AppendLine(" JB.HAIT_KBN = '" + EscapeSqlText(m_JokenFk03JyuMei2.HAIT_KBN.Trim) + "' AND ")
            End If
            If m_JokenFk03JyuMei2.BusinessCodeFilter.Trim <> "" Then
                sbSql.AppendLine(" JH.JIGYOU_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.BusinessCodeFilter.Trim) & "' AND ")
            End If
            If m_JokenFk03JyuMei2.BUKA_CD.Trim <> "" Then
                sbSql.AppendLine(" JH.BUKA_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.BUKA_CD.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.TAN_CD.Trim <> "" Then
                sbSql.AppendLine(" JH.TAN_CD = '" + EscapeSqlText(m_JokenFk03JyuMei2.TAN_CD.Trim) + "' AND ")
            End If
            If m_JokenFk03JyuMei2.TEKI_NM_like.Trim <> "" Then
                sbSql.AppendLine(" JH.TEKI_NM LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.TEKI_NM_like.Trim) & "%' AND ")
            End If
            If m_JokenFk03JyuMei2.TOKSK_TNO.Trim <> "" Then
                ' The phone number must match exactly, compared as a Unicode literal.
                sbSql.AppendLine(" JH.TOKSK_TNO = N'" & EscapeSqlText(m_JokenFk03JyuMei2.TOKSK_TNO.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.KENMEI_like.Trim <> "" Then
                sbSql.AppendLine(" (JH.KENMEI LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.KENMEI_like.Trim) & "%') AND ")
            End If

            If m_JokenFk03JyuMei2.ProductTypeCodeFilter.Trim <> "" Then
                sbSql.AppendLine(" JB.HIN_SYU_CD = '" & EscapeSqlText(m_JokenFk03JyuMei2.ProductTypeCodeFilter.Trim) & "' AND ")
            End If

            If m_JokenFk03JyuMei2.BIKOU_like.Trim <> "" Then
                sbSql.AppendLine(" JB.BIKOU LIKE N'%" & EscapeSqlText(m_JokenFk03JyuMei2.BIKOU_like.Trim) & "%' AND ")
            End If

            ' Both True adds nothing; only MARK_on keeps CHECK_MK = 1; only MARK_off keeps
            ' CHECK_MK = 0. Both False matches no Case, so it also adds nothing.
            If m_JokenFk03JyuMei2.MARK_on _
                AndAlso m_JokenFk03JyuMei2.MARK_off Then
                ''何もしない
            Else
                Select Case True
                    Case m_JokenFk03JyuMei2.MARK_on
                        sbSql.AppendLine(" JB.CHECK_MK = 1 AND ")
                    Case m_JokenFk03JyuMei2.MARK_off
                        sbSql.AppendLine(" JB.CHECK_MK = 0 AND ")
                End Select
            End If

            If m_JokenFk03JyuMei2.INPMAN.Trim <> "" Then
                sbSql.AppendLine(" JH.INPMAN = '" + EscapeSqlText(m_JokenFk03JyuMei2.INPMAN.Trim) + "' AND ")
            End If

            ' Closes the AND chain. Along with the DENKU_CD and GYO_SYU_FL tests, this company
            ' test is always present in WHERE.
            sbSql.AppendLine(" JH.KAISYA_CD = '" & EscapeSqlText(gstrKaiCd) & "' ")

            sbSql.AppendLine(" ) AS HIT ")

            ' The finished inner query is copied out and the builder is reset, so ORDER BY can
            ' follow the closing ) AS HIT.
            sSql_HIT = sbSql.ToString()

            sbSql.Length = 0

            sbSql.AppendLine(sSql_HIT)

            sbSql.AppendLine("ORDER BY ")

            ' Each sort leads with the chosen column and breaks ties with JDATA_NO; the HAIT_YMD
            ' sort uses JYU_NO before that. LINE_NO stays ascending even in descending sorts, so
            ' the lines of one order always appear in increasing line order.
            If m_JokenFk03JyuMei2.SortField = genmFK03JyuMei2Sort.HAIT_YMD Then

                If m_JokenFk03JyuMei2.SortAsc = False Then
                    sbSql.AppendLine(" HIT.HAIT_YMD DESC, HIT.JYU_NO DESC, HIT.JDATA_NO DESC, HIT.LINE_NO ASC ")
                Else
                    sbSql.AppendLine(" HIT.HAIT_YMD ASC, HIT.JYU_NO ASC, HIT.JDATA_NO ASC, HIT.LINE_NO ASC ")
                End If

            ElseIf m_JokenFk03JyuMei2.SortField = genmFK03JyuMei2Sort.CHG_YMD Then

                If m_JokenFk03JyuMei2.SortAsc = False Then
                    sbSql.AppendLine(" HIT.CHG_YMD DESC, HIT.JDATA_NO DESC, HIT.LINE_NO ASC ")
                Else
                    sbSql.AppendLine(" HIT.CHG_YMD ASC, HIT.JDATA_NO ASC, HIT.LINE_NO ASC ")
                End If

            Else

                ' Reached for JYU_NO and for any other SortField value.
                If m_JokenFk03JyuMei2.SortAsc = False Then
                    sbSql.AppendLine(" HIT.JYU_NO DESC, HIT.JDATA_NO DESC, HIT.LINE_NO ASC ")
                Else
                    sbSql.AppendLine(" HIT.JYU_NO ASC, HIT.JDATA_NO ASC, HIT.LINE_NO ASC ")
                End If
            End If
            '２．ＳＱＬ文の生成
            PO_Sql = sbSql.ToString()


            '５．終了処理
            rtn = 0
        Catch ex As Exception
            ' Frame 0 of the StackTrace is this method, so the message names it; rtn stays -255
            ' and PO_Sql stays empty.
            Dim st As New StackTrace()
            Dim method As System.Reflection.MethodBase = st.GetFrame(0).GetMethod()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                              & method.ReflectedType.ToString() & vbCrLf _
                              & method.Name

        End Try
        Return rtn

    End Function


#End Region


End Module
