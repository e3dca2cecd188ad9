' Posts carry-over sales slips for one closing date (PI_KessanYmd). It first removes slips left by
' an earlier run for that date. It then reads every shipment line still outstanding on that date
' and, for each order, builds two sales slips: one dated on the closing date and a copy dated the
' next day with its amounts negated. FncKessanSyori runs these steps inside one database
' transaction, and FncKessanDeleteSyori removes both kinds of slip. Both drivers fill module
' fields that the private helpers read (the dates, the tax table, the shared DataSet, the current
' customer), so the helpers only give correct results after that setup. Each Integer function
' starts at -255 and sets 0 only when it reaches its end, with any text returned in PO_ErrMsg.
Option Explicit On

Public Module MDL_F71_001


    ''' <summary>
    ''' Shared DataSet that holds the tables "UriDel", "Syukka" and "Jyu", which the steps of one
    ''' run hand to each other; each driver disposes it and creates a new one.
    ''' </summary>
    Private m_ds As DataSet

    Private m_clsToksk As CLS_M32_Toksk
    Private m_clsJyu As CLS_D06_Jyu
    Private m_clsUri As CLS_D11_Uri
    ''' <summary>
    ''' Tax category table loaded by FK14_SetKazeiInfo at the start of each run; FK14_GetZeirit
    ''' looks up a rate in it by KAZEI_CD and slip date.
    ''' </summary>
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei

    ''' <summary>
    ''' The four date fields are eight-character yyyyMMdd strings set by FncKessanSyori before any
    ''' slip is built. The helpers compare them as strings, so they must keep this fixed width.
    ''' </summary>
    Private m_KessanYmd As String                   '決算日付
    Private m_KessanNextYmd As String               '決算日付の翌日
    Private m_KessanZengetu As String               '決算日付の前月(月末日付)
    Private m_KessanZengetuNextYmd As String        '決算日付の前月の翌日
    ''' <summary>
    ''' Customer master record for the order being processed. MakeKessan_Uriden reloads it for each
    ''' order, and the slip builders read its closing day, mid-term and main closing month-day, tax
    ''' rounding and guarantee billing flag.
    ''' </summary>
    Private m_TargetToksk As CLS_M32_Toksk.gtypToksk

    ''' <summary>
    ''' When True, FncKessanSyori deletes nothing and inserts nothing: KessanList_Add writes each
    ''' built slip to m_ListPath, and the transaction is rolled back at the end.
    ''' </summary>
    Public m_ListOnly As Boolean
    Public m_ListPath As String
    ''' <summary>
    ''' When True, detail lines also carry the order's KihonLine amounts, and the list file gets an
    ''' extra column for them.
    ''' </summary>
    Public m_chkKihonKeijo As Boolean

    Private m_clsGenbaIdleKikan As CLS_M35_GenbaIdleKikan
    ''' <summary>
    ''' Idle periods for the current order's customer and site; cleared for each order and left
    ''' empty when the order has no GENBA_CD.
    ''' </summary>
    Private m_LstGenbaIdleKikan As New List(Of CLS_M35_GenbaIdleKikan.gtypGenbaIdleKikan)


    ''' <summary>
    ''' Main run. It sets up the date fields and the tax table, opens a transaction, and then calls,
    ''' in this order, DeleteKessan_Uriden (skipped in list-only mode), LockJyuSyukkaData and
    ''' MakeKessan_Uriden. The order matters because MakeKessan_Uriden reads the "Syukka" table that
    ''' LockJyuSyukkaData fills. Each step can stop the run through a negative return or the cancel
    ''' button; the Finally block then rolls back.
    ''' </summary>
    Public Function FncKessanSyori(ByVal PI_KessanYmd As String, _
                                   ByRef PO_ErrMsg As String, _
                                   ByRef PO_SaiWrnMsg As String) As Integer

        Dim l_intRtn As Integer

        Dim l_strRenban As String = ""
        Dim l_strSvrDateTime As String
        Dim l_ds As DataSet = Nothing
        Dim l_bolTranStart As Boolean = False

        FncKessanSyori = -255

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' The master, order and sales helper objects are created once and kept for later runs.
            ' The idle-period helper is created again on every run.
            If m_clsToksk Is Nothing Then m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            If m_clsJyu Is Nothing Then m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            If m_clsUri Is Nothing Then m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)
            m_clsGenbaIdleKikan = New CLS_M35_GenbaIdleKikan(FK01.gcnnMain)

            ' A return of 15 means the tax category table came back empty; any other non-zero code
            ' keeps the message that FK14_SetKazeiInfo set.
            l_intRtn = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            If l_intRtn <> 0 Then
                If l_intRtn = 15 Then
                    'データが取得できなかった場合
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '前年最終日・当年初日を設定
            m_KessanYmd = PI_KessanYmd
            '翌日を設定
            m_KessanNextYmd = DateAdd(DateInterval.Day, 1, Com06.Com06_ToDate(Com06.Com06_99toDD(PI_KessanYmd), Com06.DATESTR_TYPE.YMD)).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '前月の年月日(月末)
            m_KessanZengetu = DateAdd(DateInterval.Month, -1, Com06.Com06_ToDate(Com06.Com06_99toDD(PI_KessanYmd), Com06.DATESTR_TYPE.YMD)).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Any day above 27 is replaced by "99" and the string is converted again by
            ' Com06_99toDD. For example, 20240229 becomes "20240299" before that conversion.
            If CInt(m_KessanZengetu.Substring(6, 2)) > 27 Then
                m_KessanZengetu = m_KessanZengetu.Substring(0, 6) & "99"
                m_KessanZengetu = Com06.Com06_99toDD(m_KessanZengetu)
            End If
            '前月末の翌日
            m_KessanZengetuNextYmd = DateAdd(DateInterval.Day, 1, Com06.Com06_ToDate(Com06.Com06_99toDD(m_KessanZengetu), Com06.DATESTR_TYPE.YMD)).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            'システムデータベース時間を取得
            l_strSvrDateTime = FK01.gcnnMain.GetSvrTime(False)

            'トランザクションの開始
            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            l_bolTranStart = True

            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet()

            ' Progress bar set-up. The delete, lock and build steps each move the bar forward.
            m_frmSyori.SetBarValue(4, 0, 0)


            ' List-only runs skip the deletion, so slips from an earlier run stay as they are.
            If m_ListOnly = False Then

                '①決算売上伝票の物理削除
                l_intRtn = DeleteKessan_Uriden(l_strSvrDateTime, enmUriType.Kessan, PO_ErrMsg)
                ' A slip being edited by another user (-150) stops this step, so the run is
                ' rolled back.
                If l_intRtn < 0 Then Exit Try
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress form process its cancel button between steps. A
                ' cancel sets the message and leaves through the rollback path.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            '②対象データのロック(出荷データ・受注データ)
            l_intRtn = LockJyuSyukkaData(PO_ErrMsg)
            If l_intRtn < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '③決算売上伝票作成
            l_intRtn = MakeKessan_Uriden(l_strSvrDateTime, PO_SaiWrnMsg, PO_ErrMsg)
            If l_intRtn < 0 Then Exit Try

            m_frmSyori.SetBarValue(2, 0, 0)
            ' Only a normal run commits. In list-only mode l_bolTranStart stays True, so the
            ' Finally block rolls back and nothing read or written in the transaction is kept.
            If m_ListOnly = False Then
                FK01.gcnnMain.Commit()
                l_bolTranStart = False
            End If

            FncKessanSyori = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the type and method where the exception
            ' was caught. Each catch block in this module uses the same pattern.
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name

        Finally
            Try
                If l_ds IsNot Nothing Then
                    l_ds.Dispose()
                    l_ds = Nothing
                End If
            Catch ex As Exception

            End Try

            '異常終了の場合はロールバック
            If l_bolTranStart Then
                FK01.gcnnMain.RollBack()
                l_bolTranStart = False
            End If
            Try
                ' The progress form is closed on every exit and the shared reference is cleared,
                ' so the caller must supply a new form before the next run.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Selects which stored date column DeleteKessan_Uriden matches: Kessan matches
    ''' KESSAN_SETL_YMD, HenkUri matches ARAI_KESSAN_SETL_YMD.
    ''' </summary>
    Public Enum enmUriType
        Kessan
        HenkUri
    End Enum

    ''' <summary>
    ''' SQL文字列リテラル用のエスケープ
    ''' </summary>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 決算売上伝票削除
    ''' </summary>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PI_UriDenType"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteKessan_Uriden(ByRef PI_MntYmd As String, ByRef PI_UriDenType As enmUriType, _
                                        ByRef PO_ErrMsg As String, Optional ByVal PI_bDeleteFrm As Boolean = False) As Integer
        Dim Sql As New System.Text.StringBuilder()

        DeleteKessan_Uriden = -255

        Try
            PO_ErrMsg = ""

            Sql.Length = 0
            Sql.AppendLine("SELECT DATA_NO FROM ")
            Sql.AppendLine(" D11_URI_HD AS H ")
            Sql.AppendLine(" WHERE ")
            If PI_UriDenType = enmUriType.Kessan Then
                Sql.AppendLine("  H.KESSAN_SETL_YMD = '" & SqlEsc(m_KessanYmd) & "' AND ")
            Else
                ' HenkUri rows are matched against m_KessanYmd after conversion by Com06_DDto99,
                ' while Kessan rows are matched against the raw string, so the two columns keep
                ' the date in different forms.
                Sql.AppendLine("  H.ARAI_KESSAN_SETL_YMD = '" & SqlEsc(Com06.Com06_DDto99(m_KessanYmd)) & "' AND ")
            End If
            Sql.AppendLine("  H.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "'")

            If FK01.gcnnMain.ExecuteAdapter(Sql.ToString(), m_ds, "UriDel") < 0 Then
                PO_ErrMsg = "既存決算売上伝票のロックに失敗しました"
                Exit Try
            End If

            If PI_bDeleteFrm Then
                ' On the delete screen the bar's maximum is set to the number of slips found, and
                ' each deleted or skipped slip adds one step.
                m_frmSyori.SetBarValue(m_ds.Tables("UriDel").Rows.Count, 0, 0)
            End If

            Dim l_Rtn As Integer
            With m_ds.Tables("UriDel")
                Dim i As Integer
                For i = 0 To .Rows.Count - 1
                    l_Rtn = m_clsUri.DeleteOneDenpyo_Kessan( _
                                    FK01.gstrKaiCd, _
                                    CInt(.Rows(i)("DATA_NO")), _
                                    PI_MntYmd, PO_ErrMsg)
                    ' On the delete screen, the slip in use is left in place and the loop goes on.
                    ' The message is cleared so the skip does not surface as an error.
                    If l_Rtn < 0 Then
                        ' A -150 return is tolerated only when PI_bDeleteFrm is True. When called
                        ' from FncKessanSyori the same code ends the whole run.
                        If l_Rtn = -150 AndAlso PI_bDeleteFrm Then
                            '編集中の他のユーザーがいた(スルー)
                            PO_ErrMsg = ""
                        Else
                            Exit Try
                        End If
                    End If
                    If PI_bDeleteFrm Then
                        ' Kessan and HenkUri deletions count up separate progress counters (0 and
                        ' 1), because FncKessanDeleteSyori runs both passes in turn.
                        If PI_UriDenType = enmUriType.Kessan Then
                            MDL_Main.m_frmSyori.CountUp(0)
                        Else
                            MDL_Main.m_frmSyori.CountUp(1)
                        End If

                        System.Windows.Forms.Application.DoEvents()
                        If MDL_Main.m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            End With

            DeleteKessan_Uriden = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 出荷データ、受注データのロック
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LockJyuSyukkaData(ByRef PO_ErrMsg As String) As Integer

        Dim l_sql As New System.Text.StringBuilder

        LockJyuSyukkaData = -255

        Try

            PO_ErrMsg = ""


            '出荷データの一覧
            l_sql.Length = 0
            ' HENK_ZAN is the quantity still out. For example, 10 shipped with 4 returned by the
            ' closing date gives 6, and SetUriden_MaeMei uses that as the slip quantity. Returns
            ' dated after the closing date are not subtracted.
            l_sql.AppendLine("SELECT SYUKKA.*, HNS.HIN_SYU_BNR, (SYUKKA.SYUKKA_SUR - IsNull(HEN.HENK_SUR, 0)) AS HENK_ZAN ")
            l_sql.AppendLine("FROM ")
            l_sql.AppendLine(" D08_SYUKKA AS SYUKKA ")
            l_sql.AppendLine(" INNER JOIN M62_HIN_SYU AS HNS ON ")
            l_sql.AppendLine(" HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' ")
            l_sql.AppendLine(" LEFT JOIN ")
            l_sql.AppendLine(" (SELECT SYUKKA_DATA_NO, SUM(HENK_SUR) AS HENK_SUR FROM D13_HENKYAK WHERE ")
            l_sql.AppendLine("  HENK_YMD <= '" & SqlEsc(m_KessanYmd) & "' AND ")
            l_sql.AppendLine("  KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' ")
            l_sql.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HEN ON ")
            l_sql.AppendLine(" HEN.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")
            l_sql.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
            l_sql.AppendLine("  JH.JDATA_NO = SYUKKA.JDATA_NO AND ")
            l_sql.AppendLine("  JH. KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' ")
            l_sql.AppendLine("WHERE ")
            l_sql.AppendLine(" SYUKKA.START_YMD <= '" & SqlEsc(m_KessanYmd) & "' AND ")
            ' The enum member is concatenated as its numeric value, so the filter keeps item kinds
            ' whose code is above Sale_Mono.
            l_sql.AppendLine(" HNS.HIN_SYU_BNR > " & FKDef.genmHinSyuBnr.Sale_Mono & " AND ")
            l_sql.AppendLine(" SYUKKA.SYUKKA_SUR > 0 AND ")
            ' A line whose returns equal or exceed the quantity shipped is left out; a line with
            ' no returns counts its returned quantity as 0 through IsNull.
            l_sql.AppendLine(" SYUKKA.SYUKKA_SUR > IsNull(HEN.HENK_SUR, 0) AND ")
            l_sql.AppendLine(" SYUKKA.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "'")
            ' MakeKessan_Uriden relies on this order. All lines of one order must be adjacent and
            ' in detail sequence, because it closes a group whenever JDATA_NO changes from one row
            ' to the next.
            l_sql.AppendLine("ORDER BY JDATA_NO, JMEI_SEQ ")

            If FK01.gcnnMain.ExecuteAdapter(l_sql.ToString(), m_ds, "Syukka") < 0 Then
                PO_ErrMsg = "対象出荷データのロックに失敗しました"
                Exit Try
            End If


            l_sql.Length = 0
            ' The inner join to subquery A lists an order header once for each qualifying shipment
            ' line, so an order with three open lines appears three times.
            l_sql.AppendLine("SELECT JH.JDATA_NO ")
            l_sql.AppendLine("FROM ")
            l_sql.AppendLine(" D06_JYU_HD AS JH ")
            l_sql.AppendLine(" INNER JOIN (")
            l_sql.AppendLine(" /* Table A ここから　*/ ")
            l_sql.AppendLine("SELECT JDATA_NO FROM ")
            l_sql.AppendLine(" D08_SYUKKA AS SYUKKA ")
            l_sql.AppendLine(" INNER JOIN M62_HIN_SYU AS HNS ON ")
            l_sql.AppendLine(" HNS.HIN_SYU_CD = SYUKKA.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' ")
            l_sql.AppendLine(" LEFT JOIN ")
            l_sql.AppendLine(" (SELECT SYUKKA_DATA_NO, SUM(HENK_SUR) AS HENK_SUR FROM D13_HENKYAK WHERE ")
            l_sql.AppendLine("  HENK_YMD <= '" & SqlEsc(m_KessanYmd) & "' AND ")
            l_sql.AppendLine("  KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "' ")
            l_sql.AppendLine("  GROUP BY SYUKKA_DATA_NO) AS HEN ON ")
            l_sql.AppendLine(" HEN.SYUKKA_DATA_NO = SYUKKA.SYUKKA_DATA_NO ")
            l_sql.AppendLine("WHERE ")
            l_sql.AppendLine(" SYUKKA.START_YMD <= '" & SqlEsc(m_KessanYmd) & "' AND ")
            l_sql.AppendLine(" HNS.HIN_SYU_BNR > " & FKDef.genmHinSyuBnr.Sale_Mono & " AND ")
            l_sql.AppendLine(" SYUKKA.SYUKKA_SUR > 0 AND ")
            l_sql.AppendLine(" SYUKKA.SYUKKA_SUR > IsNull(HEN.HENK_SUR, 0) AND ")
            l_sql.AppendLine(" SYUKKA.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "'")
            l_sql.AppendLine(" /* Table A ここまで　*/ ")

            l_sql.AppendLine(" ) AS A ON ")
            l_sql.AppendLine(" A.JDATA_NO = JH.JDATA_NO ")


            l_sql.AppendLine("WHERE ")
            l_sql.AppendLine(" JH.KAISYA_CD = '" & SqlEsc(FK01.gstrKaiCd) & "'")

            If FK01.gcnnMain.ExecuteAdapter(l_sql.ToString(), m_ds, "Jyu") < 0 Then
                PO_ErrMsg = "対象受注データのロックに失敗しました"
                Exit Try
            End If

            LockJyuSyukkaData = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 決算売上伝票作成(伝票タイプは「決算」)
    ''' </summary>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_SaiWrnMsg"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeKessan_Uriden(ByRef PI_MntYmd As String, ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer
        Dim l_JyuDen As CLS_D06_Jyu.gtypJyuHd
        l_JyuDen = New CLS_D06_Jyu.gtypJyuHd

        Dim l_PreUri As CLS_D11_Uri.gtypUriHd
        l_PreUri = New CLS_D11_Uri.gtypUriHd

        Dim l_AftUri As CLS_D11_Uri.gtypUriHd
        l_AftUri = New CLS_D11_Uri.gtypUriHd

        Dim l_lstAftUri As New List(Of CLS_D11_Uri.gtypUriHd)

        Dim l_lstMeiSeq As New List(Of Integer)

        Dim l_intRtn As Integer
        ' The next row's order number, or 0 after the last row. For example, with JDATA_NO 5, 5, 8
        ' the group for order 5 closes at the second row, and the group for order 8 closes at the
        ' third row, where the next value is 0.
        Dim l_intNextJdataNo As Integer = 0

        MakeKessan_Uriden = -255

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            l_lstMeiSeq.Clear()
            With m_ds.Tables("Syukka")

                MDL_Main.m_frmSyori.SetBarValue(.Rows.Count, 0, 0)

                For i As Integer = 0 To .Rows.Count - 1

                    '受注No、明細Noを取得
                    Dim intJdataNo As Integer = CInt(.Rows(i)("JDATA_NO"))
                    If i <> .Rows.Count - 1 Then
                        l_intNextJdataNo = CInt(.Rows(i + 1)("JDATA_NO"))
                    Else
                        l_intNextJdataNo = 0
                    End If
                    ' JMEI_SEQ values of the current group collect here until the group closes,
                    ' and are cleared after it.
                    l_lstMeiSeq.Add(CInt(.Rows(i)("JMEI_SEQ")))

                    If l_intNextJdataNo <> intJdataNo Then
                        '受注データをひとまとまり読込(このプロシージャでは出荷データは見ない)
                        l_intRtn = m_clsJyu.GetOneDenpyo(intJdataNo, l_JyuDen, PO_ErrMsg, False)
                        If l_intRtn < 0 Then Exit Try

                        '対象の出荷データに無い明細は売上データに作成しない
                        With l_JyuDen
                            If .Bd.Count > 0 AndAlso l_lstMeiSeq.Count > 0 Then
                                ' Runs backwards so that RemoveAt does not shift lines that have
                                ' not been checked yet. Order lines whose JMEI_SEQ is not in the
                                ' group's list are dropped, which guarantees that SetUriden_Mae
                                ' finds a shipment row for every remaining line.
                                For j As Integer = .Bd.Count - 1 To 0 Step -1
                                    Dim intJyuMeiSeq As Integer = .Bd(j).JMEI_SEQ
                                    Dim bolFound As Boolean = False
                                    For k As Integer = 0 To l_lstMeiSeq.Count - 1
                                        If l_lstMeiSeq(k) = intJyuMeiSeq Then
                                            bolFound = True
                                            Exit For
                                        End If
                                    Next
                                    If Not bolFound Then
                                        .Bd.RemoveAt(j)
                                    End If
                                Next
                            End If
                        End With

                        '得意先のマスタデータを取得
                        m_TargetToksk.Initialize(False)  '1件取得の前に必ず初期化を行う
                        l_intRtn = m_clsToksk.GetOneToksk(l_JyuDen.TOKSK_CD, _
                                                          PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                        If l_intRtn = 0 Then
                            m_TargetToksk = m_clsToksk.myData
                        Else
                            If l_intRtn = 15 Then
                                '通常ありえない
                                PO_ErrMsg = "システムエラー：受注伝票で指定されている得意先が削除されています。" & _
                                            "得意先ｺｰﾄﾞ＝" & l_JyuDen.TOKSK_CD
                            End If
                            Exit Try
                        End If

                        'アイドル期間情報取得(現場コードが無い場合はスルー)
                        m_LstGenbaIdleKikan.Clear()
                        If l_JyuDen.GENBA_CD <> "" Then
                            With m_clsGenbaIdleKikan.m_Joken
                                .Initialize()
                                .TokskCd = l_JyuDen.TOKSK_CD
                                .GenbaCd = l_JyuDen.GENBA_CD
                            End With

                            ' Uses the conditions set just above on m_Joken and fills
                            ' m_LstGenbaIdleKikan, which SetUriden_MaeMei reads for idle days and
                            ' guarantee days.
                            l_intRtn = m_clsGenbaIdleKikan.GetGenbaIdleKikan(m_LstGenbaIdleKikan, PO_ErrMsg)
                            If l_intRtn < 0 Then Exit Try
                        End If

                        '受注伝票の情報から、決算繰越伝票の作成可否を判断し、繰越伝票(繰越額が0の場合は作成されない)の設定を行う
                        '単月ベースは常に作成、複合ベースは以下のいずれにも当たらない場合のみ作成
                        '・決算日付と得意先の締日が同日の場合
                        '・決算日付と中間決算日が同じ場合
                        '・決算日付と本決算日が同じ場合
                        If l_JyuDen.SIME_TYPE <> FKDef.genmSimeType.Tuki _
                            OrElse Com06.Com06_99toDD(m_KessanYmd.Substring(0, 6) & m_TargetToksk.SIME_YMD1) _
                                 <> m_KessanYmd _
                            AndAlso Com06.Com06_99toDD(m_KessanYmd.Substring(0, 4) & m_TargetToksk.CHUKET_MD) _
                                 <> m_KessanYmd _
                            AndAlso Com06.Com06_99toDD(m_KessanYmd.Substring(0, 4) & m_TargetToksk.HONKET_MD) _
                                 <> m_KessanYmd Then

                            l_intRtn = SetUriden_Mae(m_ds.Tables("Syukka"), l_JyuDen, l_PreUri, PO_ErrMsg)  '決算前伝票
                            If l_intRtn < 0 Then Exit Try

                            ' Only the first detail line is tested. If its amount and its base-fee
                            ' amount are both zero, neither slip is created for this order.
                            If (l_PreUri.Bd(0).KIN <> 0 _
                                OrElse l_PreUri.Bd(0).KihonLine.KIN <> 0) Then
                                '売上額・基本料のいずれかが０で無い時のみ 繰越伝票を作成
                                'それ以外は伝票未作成。

                                l_AftUri = l_PreUri.Clone()
                                l_intRtn = SetUriden_Ato(l_PreUri, l_AftUri, PO_ErrMsg)          '決算後伝票
                                If l_intRtn < 0 Then Exit Try

                                If m_ListOnly = False Then
                                    l_intRtn = m_clsUri.InsertOneDenpyo_Kessan(l_PreUri, PI_MntYmd, PO_ErrMsg, PO_SaiWrnMsg)
                                    If l_intRtn < 0 Then Exit Try
                                    l_intRtn = m_clsUri.InsertOneDenpyo_Kessan(l_AftUri, PI_MntYmd, PO_ErrMsg, PO_SaiWrnMsg)
                                    If l_intRtn < 0 Then Exit Try
                                Else
                                    ' In list-only mode both slips are appended to the list file,
                                    ' so each order gives its lines twice, once with the original
                                    ' signs and once negated.
                                    l_intRtn = KessanList_Add(l_JyuDen, l_PreUri, PO_ErrMsg)
                                    If l_intRtn < 0 Then Exit Try
                                    l_intRtn = KessanList_Add(l_JyuDen, l_AftUri, PO_ErrMsg)
                                    If l_intRtn < 0 Then Exit Try
                                End If
                            End If
                        End If

                        l_lstMeiSeq.Clear()
                    End If

                    ' Counts one step per shipment row, not per order. A cancel is checked after
                    ' every row, so a cancel stops the run at an order boundary or in the middle
                    ' of a group.
                    m_frmSyori.CountUp(1)
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
            End With

            ' One more step after the loop, then a last cancel check before reporting success.
            m_frmSyori.CountUp(1)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            MakeKessan_Uriden = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' 決算前調整伝票作成
    ''' </summary>
    ''' <param name="PI_dt">対象出荷データ</param>
    ''' <param name="PI_JyuDen">対象受注データ</param>
    ''' <param name="PO_UriDen">作成する売上データ</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUriden_Mae(ByVal PI_dt As DataTable, _
                                   ByRef PI_JyuDen As CLS_D06_Jyu.gtypJyuHd, _
                                   ByRef PO_UriDen As CLS_D11_Uri.gtypUriHd, _
                                   ByRef PO_ErrMsg As String) As Integer

        '決算前調整伝票
        '・決算期間中の受注・出荷データの売上計上および繰越額を算出するための伝票
        '・締日は決算前最終日
        Dim l_intRtn As Integer
        Dim l_bolNendoHenko As Decimal

        SetUriden_Mae = -255

        Try
            PO_ErrMsg = ""

            l_bolNendoHenko = PI_JyuDen.M32_KNG_HSU_FL

            ' Initialize clears the structure before reuse, so nothing from the previous order's
            ' slip remains.
            PO_UriDen.Initialize()
            '伝票年月日は決算日付
            PO_UriDen.DEN_YMD = Com06.Com06_99toDD(m_KessanYmd)
            '決算年月日
            l_intRtn = FK01.FK01_CalcKessanYmd(PO_UriDen.DEN_YMD, PO_UriDen.SETL_YMD)
            If l_intRtn < 0 Then
                PO_ErrMsg = "決算年月日の算出に失敗しました"
                Exit Try
            End If
            '月次締切年月日
            l_intRtn = FK01.FK01_CalcMonSimYmd(PO_UriDen.DEN_YMD, PO_UriDen.MON_SIMYMD)
            If l_intRtn < 0 Then
                PO_ErrMsg = "月次締切日の算出に失敗しました"
                Exit Try
            End If
            '締日タイプ(単月締め・複数月締め)
            PO_UriDen.SIME_TYPE = PI_JyuDen.SIME_TYPE
            '締日年月日
            If PO_UriDen.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                '単月ベース場合、伝票年月日と同じ
                PO_UriDen.SIME_YMD = PO_UriDen.DEN_YMD
            Else
                '複数月ベースの場合
                Dim l_strDenYmd As String = PO_UriDen.DEN_YMD
                l_intRtn = FK01.FK01_CalcSimeYmd(l_strDenYmd, _
                                                 PO_UriDen.SIME_TYPE, _
                                                 {"", m_TargetToksk.SIME_YMD1.ToString.PadLeft(2, "0"c), "00", "00"}, _
                                                 {m_TargetToksk.CHUKET_MD, m_TargetToksk.HONKET_MD}, _
                                                 PO_UriDen.SIME_YMD)

            End If
            '摘要
            PO_UriDen.TEKI_NM = "決算前調整伝票 対象受注No:" & PI_JyuDen.JYU_NO
            '決算日付
            PO_UriDen.KESSAN_SETL_YMD = m_KessanYmd
            '廃止日付
            PO_UriDen.HAIT_YMD = PO_UriDen.DEN_YMD
            'ヘッダー内容受注データから引き継ぐ内容
            PO_UriDen.KAISYA_CD = FK01.gstrKaiCd
            PO_UriDen.SEQSK_CD = m_TargetToksk.SEQSK_CD
            PO_UriDen.TOKSK_CD = PI_JyuDen.TOKSK_CD
            PO_UriDen.TOKSK_NM1 = PI_JyuDen.TOKSK_NM1
            PO_UriDen.TOKSK_NM2 = PI_JyuDen.TOKSK_NM2
            PO_UriDen.GENBA_CD = PI_JyuDen.GENBA_CD
            PO_UriDen.GENBA_NM1 = PI_JyuDen.GENBA_NM1
            PO_UriDen.GENBA_NM2 = PI_JyuDen.GENBA_NM2
            PO_UriDen.POST_NO = PI_JyuDen.POST_NO
            PO_UriDen.ADR1 = PI_JyuDen.ADR1
            PO_UriDen.ADR2 = PI_JyuDen.ADR2
            PO_UriDen.TELNO = PI_JyuDen.TELNO
            PO_UriDen.TELNO = PI_JyuDen.TELNO
            PO_UriDen.GOTANTOU = PI_JyuDen.GOTANTOU
            PO_UriDen.GENKAKE_FL = PI_JyuDen.GENKAKE_FL
            PO_UriDen.TAX_PROC_FL = PI_JyuDen.TAX_PROC_FL
            PO_UriDen.TOKSK_TNO = PI_JyuDen.TOKSK_TNO
            PO_UriDen.TAN_CD = PI_JyuDen.TAN_CD
            PO_UriDen.BUKA_CD = PI_JyuDen.BUKA_CD
            PO_UriDen.JIGYOU_CD = PI_JyuDen.JIGYOU_CD
            PO_UriDen.KENMEI = PI_JyuDen.KENMEI


            'ソースは受注データだが内容は売上データの集計仮計上なので「計上済」で〆る
            PO_UriDen.KEIJO_FL = FKDef.genmKeijoFl.Sumi

            PO_UriDen.TEKI_CD = PI_JyuDen.TEKI_CD
            PO_UriDen.MEMO = PI_JyuDen.MEMO
            PO_UriDen.INPMAN = FK01.gstrInpMan
            PO_UriDen.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            Dim l_dr() As DataRow
            Dim j As Integer = 0
            For i As Integer = 0 To PI_JyuDen.Bd.Count - 1
                ' Each order line matches at least one "Syukka" row because MakeKessan_Uriden
                ' removed the others. When a line has several rows, only the first is used.
                l_dr = PI_dt.Select("JDATA_NO = " & PI_JyuDen.JDATA_NO & " AND JMEI_SEQ = " & PI_JyuDen.Bd(i).JMEI_SEQ)
                j = j + 1
                l_intRtn = SetUriden_MaeMei(PI_JyuDen, PI_JyuDen.Bd(i), l_dr(0), PO_UriDen, j, PO_ErrMsg)
                If l_intRtn < 0 Then Exit Try
            Next

            '1件当りのみセットされるので、リストにした。
            If m_clsUri.SetBdList_DenpyoZei( _
                    PO_UriDen.TAX_PROC_FL, _
                    PO_UriDen.M32_TAX_HSU_FL, _
                    PO_UriDen.GENKAKE_FL, _
                    False, _
                    Nothing, _
                    PO_UriDen, Nothing, PO_ErrMsg) <> 0 Then Exit Try

            SetUriden_Mae = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try

    End Function


    ''' <summary>
    ''' Builds one detail line from an order line and its shipment row and adds it to PO_UriDen. The
    ''' billing period runs from a start date chosen by SIME_TYPE and the previous closing date up
    ''' to m_KessanYmd. Months and days for the period are then adjusted by item kind, idle days and
    ''' guarantee days. Amount, cost and tax follow from them, and the base fee is copied only for
    ''' lines that start inside the current closing period.
    ''' </summary>
    Private Function SetUriden_MaeMei(ByRef PI_JyuDen As CLS_D06_Jyu.gtypJyuHd, _
                                      ByRef PI_JyuMei As CLS_D06_Jyu.gtypJyuBd, _
                                      ByRef PI_SyukkaDr As DataRow, _
                                      ByRef PO_UriDen As CLS_D11_Uri.gtypUriHd, _
                                      ByVal PI_MeiSeq As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim l_bolNendoHenko As Decimal
        Dim l_intDaychange As Integer
        Dim l_intRtn As Integer
        Dim l_decHosyoNissu As Decimal  '出荷データの保証日数
        Dim l_decKadouNissu As Decimal  '稼働日数
        Dim l_decKeiKado As Decimal     '保証適用日数
        Dim l_decKeiKiho As Decimal     '保証日数
        Dim l_decHouKiho As Decimal     '月数・日数の再計算用日数

        'アイドル本決算対応
        Dim l_intIdleValidKbn As FKDef.genmIdleValidKbn
        Dim l_strKaishiYmd As String
        Dim l_strShuryoYmd As String

        Dim l_decIdleKeiHosyoNissu As Decimal

        SetUriden_MaeMei = -255

        Try
            PO_ErrMsg = ""

            l_bolNendoHenko = PI_JyuDen.M32_KNG_HSU_FL

            Dim l_bd As CLS_D11_Uri.gtypUriBd
            Dim l_typSearchHin As New FK02.gtypSearchCondHin
            ' Looks up the item master record; its return value and result are not used further in
            ' this function.
            FK02.FK02_Search_Hin(PI_JyuMei.HIN_CD, False, l_typSearchHin, FK02.FK02Siyokbn.SiyoAll)
            l_bd = New CLS_D11_Uri.gtypUriBd
            l_bd.Initialize()

            '保証日数
            l_decHosyoNissu = CDec(PI_SyukkaDr("HOSYO_NISSU"))

            'アイドル本決算対応
            l_intIdleValidKbn = CType(PI_SyukkaDr("IDLE_VALID_FL"), FKDef.genmIdleValidKbn)

            'グリッド上ではないため自動設定
            l_bd.MEI_SEQ = PI_MeiSeq
            l_bd.LINE_NO = PI_MeiSeq

            '伝票区分は作成済みの受注データなので、グリッドに依存しない
            Select Case PO_UriDen.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    l_bd.DENKU_CD = "520"
                Case Else
                    l_bd.DENKU_CD = "510"
            End Select

            l_bd.SOUKO_CD = ""              '空白
            l_bd.HIN_CD = PI_JyuMei.HIN_CD
            l_bd.HIN_NM1 = PI_JyuMei.HIN_NM1
            l_bd.KIKAKU = PI_JyuMei.KIKAKU
            l_bd.HIN_SYU_CD = PI_SyukkaDr("HIN_SYU_CD")
            l_bd.HIN_SYU_BNR = CType(PI_SyukkaDr("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
            l_bd.KAZEI_CD = PI_JyuMei.KAZEI_CD
            ' Looked up with the slip date, so the rate is the one in force on the closing date.
            l_bd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, l_bd.KAZEI_CD, PO_UriDen.DEN_YMD)

            '数量
            l_bd.SUR = CDec(PI_SyukkaDr("HENK_ZAN"))

            l_bd.TANI_NM = PI_JyuMei.TANI_NM

            '決算前最終日(前回締日)を取得
            Dim l_strZengetuSime As String = ""
            ' The closing day is padded to two digits because Calc_PreSimeYmd compares it as a
            ' string. Unpadded, "5" would sort after "20", while "05" sorts before it.
            l_intRtn = Calc_PreSimeYmd(PO_UriDen.SIME_YMD, m_TargetToksk.SIME_YMD1.ToString.PadLeft(2, "0"c), m_TargetToksk.CHUKET_MD, m_TargetToksk.HONKET_MD, l_strZengetuSime, PO_ErrMsg)
            If l_intRtn < 0 Then Exit Try

            ' Tudo lines start on their shipment start date. For other types, a line that began on
            ' or before the previous closing date starts the day after it, and l_intDaychange = 1
            ' marks it as carried in from an earlier period. For example, previous closing
            ' 20240229 with start 20240110 gives KIKAN_FROM 20240301, while start 20240315 keeps
            ' 20240315 and sets l_intDaychange = 0.
            If PO_UriDen.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                l_bd.KIKAN_FROM = PI_SyukkaDr("START_YMD")
            ElseIf CStr(PI_SyukkaDr("START_YMD")) <= l_strZengetuSime Then
                l_intDaychange = 1
                ' For an order with a set first closing date, that date is compared with the
                ' previous closing date. If the first closing date is later, the line keeps its
                ' own start date, although it still counts as carried in.
                If PI_JyuDen.SIME_YMD_FL = FKDef.genmSimeYmdFl.Sitei Then

                    If PI_JyuDen.SIME_YMD_FIRST > l_strZengetuSime Then
                        l_bd.KIKAN_FROM = PI_SyukkaDr("START_YMD")
                    Else
                        l_bd.KIKAN_FROM = DateAdd(DateInterval.Day, 1, Com06.Com06_ToDate(l_strZengetuSime, Com06.DATESTR_TYPE.YMD)).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                Else
                    l_bd.KIKAN_FROM = DateAdd(DateInterval.Day, 1, Com06.Com06_ToDate(l_strZengetuSime, Com06.DATESTR_TYPE.YMD)).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                End If
            Else
                l_intDaychange = 0
                l_bd.KIKAN_FROM = PI_SyukkaDr("START_YMD")
            End If

            l_bd.KIKAN_TO = m_KessanYmd

            ' Gives months and days for the period by item kind. The calls below may recompute
            ' them over a shorter or longer range.
            Com06.CalcNissu_UriSir(l_bd.HIN_SYU_BNR, _
                                   l_bd.KIKAN_FROM, l_bd.KIKAN_TO, _
                                   l_bd.TUKISU, l_bd.NISSU, 0)

            '稼働日数
            Com06.Com06_CalcNobeNissu(l_bd.KIKAN_FROM, l_bd.KIKAN_TO, l_decKadouNissu)

            l_bd.TANKA = CDec(PI_SyukkaDr("TANKA"))
            l_bd.GENTANKA = CDec(PI_SyukkaDr("GENTANKA"))

            ' For Tudo, the guarantee figures start at zero and are set only by the branches that
            ' apply the guarantee.
            If PO_UriDen.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                l_decKeiKado = 0
                l_decKeiKiho = 0
                ' Fixed-monthly lines round any remaining days up to a whole month; for example, 1
                ' month and 10 days becomes 2 months and 0 days.
                If l_bd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_TukigimeOnly Then
                    '月ぎめの場合、端数日は1か月とする
                    If l_bd.NISSU > 0 Then
                        l_bd.TUKISU += 1
                        l_bd.NISSU = 0
                    End If

                ElseIf l_bd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                    '月ぎめ（日割）の場合
                    If l_decHosyoNissu > l_decKadouNissu Then
                        '開始日～保証日数分の期間で再計算
                        l_strKaishiYmd = l_bd.KIKAN_FROM
                        l_strShuryoYmd = Format(CDate(Com06.Com06_DayFmt(l_bd.KIKAN_FROM)).AddDays(CDbl(l_decHosyoNissu - 1)), "yyyyMMdd")

                        Call Com06.CalcNissu_UriSir(l_bd.HIN_SYU_BNR, l_strKaishiYmd, l_strShuryoYmd, l_bd.TUKISU, l_bd.NISSU, 0)

                        l_decKeiKado = l_decKadouNissu
                        l_decKeiKiho = l_decHosyoNissu
                    End If

                ElseIf l_decHosyoNissu > l_decKadouNissu Then
                    l_bd.NISSU = l_decHosyoNissu
                    l_decKeiKado = l_decKadouNissu
                    l_decKeiKiho = l_decHosyoNissu
                End If
            Else
                '現場でのアイドル期間を総当りで探し、アイドル日数を算出する
                If m_LstGenbaIdleKikan.Count > 0 Then
                    If l_intIdleValidKbn = FKDef.genmIdleValidKbn.Valid AndAlso _
                        (l_bd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Higime Or _
                         l_bd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew Or _
                         l_bd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_TukigimeOnly) Then

                        l_intRtn = FK23Uri.FK23_CalcIdleNissu(l_bd.KIKAN_FROM, l_bd.KIKAN_TO, m_LstGenbaIdleKikan, _
                                                              l_bd.HIN_SYU_BNR, l_bd.IDLE_NISSU, l_bd.IDLE_NOBE_NISSU, PO_ErrMsg)
                        If l_intRtn < 0 Then Exit Try

                        l_decKadouNissu = l_decKadouNissu - l_bd.IDLE_NISSU

                        If l_decKadouNissu > 0 Then
                            'アイドル日数を控除し、残った日数で再計算
                            l_strKaishiYmd = l_bd.KIKAN_FROM
                            l_strShuryoYmd = Format(CDate(Com06.Com06_DayFmt(l_bd.KIKAN_FROM)).AddDays(CDbl(l_decKadouNissu - 1)), "yyyyMMdd")

                            Call Com06.CalcNissu_UriSir(l_bd.HIN_SYU_BNR, l_strKaishiYmd, l_strShuryoYmd, l_bd.TUKISU, l_bd.NISSU, 0)

                        Else
                            l_bd.NISSU = 0
                            l_bd.TUKISU = 0
                        End If
                    Else
                        l_bd.IDLE_NISSU = 0
                        l_bd.IDLE_NOBE_NISSU = 0
                    End If

                End If
                '決算繰越時の保証日数
                If l_intDaychange = 1 Then
                    '開始日の前日までで保証残日数を求める
                    l_strKaishiYmd = PI_SyukkaDr("START_YMD")
                    l_strShuryoYmd = Format(CDate(Com06.Com06_DayFmt(l_bd.KIKAN_FROM)).AddDays(-1), "yyyyMMdd")
                    l_intRtn = FK23Uri.FK23_CalcHosyoZanNissu(l_strKaishiYmd, l_strShuryoYmd, CType(PI_SyukkaDr("IDLE_VALID_FL"), FKDef.genmIdleValidKbn), m_LstGenbaIdleKikan, l_decHosyoNissu, l_decIdleKeiHosyoNissu, PO_ErrMsg)
                    If l_intRtn <> 0 Then
                        Exit Try
                    End If

                Else
                    l_decIdleKeiHosyoNissu = l_decHosyoNissu
                End If

                ' Fixed-monthly lines skip the guarantee. With no days in use they bill nothing. A
                ' line starting on the day after the previous month's date (20240301 for a
                ' 20240331 run) bills one whole month. Any other start bills the number of days
                ' counted from KIKAN_FROM to the closing date.
                If l_bd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_TukigimeOnly Then
                    l_decKeiKado = 0
                    l_decKeiKiho = 0
                    If l_decKadouNissu = 0 Then
                        l_bd.TUKISU = 0
                        l_bd.NISSU = 0
                    ElseIf m_KessanZengetuNextYmd = l_bd.KIKAN_FROM Then
                        l_bd.TUKISU = 1
                        l_bd.NISSU = 0
                    Else
                        l_bd.TUKISU = 0
                        Com06.Com06_CalcNobeNissu(l_bd.KIKAN_FROM, l_bd.KIKAN_TO, l_bd.NISSU)
                    End If
                ElseIf l_decIdleKeiHosyoNissu <> 0 Then
                    Select Case m_TargetToksk.HOSYO_SEIQ_FL
                        Case FKDef.genmHosyoSeqFl.Syu
                            If l_intDaychange = 0 Then
                                l_decKeiKiho = l_decIdleKeiHosyoNissu

                                If l_decKadouNissu <= l_decIdleKeiHosyoNissu Then
                                    l_decHouKiho = l_decIdleKeiHosyoNissu
                                    l_decKeiKado = l_decKadouNissu
                                Else
                                    l_decHouKiho = l_decKadouNissu
                                    l_decKeiKado = l_decIdleKeiHosyoNissu
                                End If
                            Else
                                l_decKeiKiho = 0

                                If l_decKadouNissu <= l_decIdleKeiHosyoNissu Then
                                    l_decHouKiho = 0
                                    l_decKeiKado = l_decKadouNissu
                                Else
                                    l_decHouKiho = l_decKadouNissu - l_decIdleKeiHosyoNissu
                                    l_decKeiKado = l_decIdleKeiHosyoNissu
                                End If
                            End If
                        Case FKDef.genmHosyoSeqFl.Nyu
                            l_decHouKiho = l_decKadouNissu
                            l_decKeiKiho = 0
                            If l_decKadouNissu <= l_decIdleKeiHosyoNissu Then
                                l_decKeiKado = l_decKadouNissu
                            Else
                                l_decKeiKado = l_decIdleKeiHosyoNissu
                            End If
                    End Select
                    ' Months and days are recomputed over the billed day count from KIKAN_FROM; a
                    ' count of zero or less clears both.
                    If l_decHouKiho > 0 Then
                        l_strKaishiYmd = l_bd.KIKAN_FROM
                        l_strShuryoYmd = Format(CDate(Com06.Com06_DayFmt(l_bd.KIKAN_FROM)).AddDays(CDbl(l_decHouKiho - 1)), "yyyyMMdd")
                        Call Com06.CalcNissu_UriSir(l_bd.HIN_SYU_BNR, l_strKaishiYmd, l_strShuryoYmd, l_bd.TUKISU, l_bd.NISSU, 0)
                    Else
                        l_bd.NISSU = 0
                        l_bd.TUKISU = 0
                    End If
                End If

            End If

            l_bd.KADOU_NISSU = l_decKadouNissu

            l_bd.HOSYO_TEKIYOU_NISSU = l_decKeiKado
            l_bd.HOSYO_NISSU = l_decKeiKiho

            ' Amount and cost follow from quantity, unit price, months and days according to the
            ' item kind and line type. The base fee is applied later, separately.
            FK23Uri.AutoCalc_Kin(l_bd.DENKU_CD, _
                                 l_bd.HIN_SYU_BNR, _
                                 l_bd.SUR, _
                                 l_bd.TANKA, _
                                 l_bd.TUKISU, _
                                 l_bd.NISSU, _
                                 PI_JyuDen.M32_KNG_HSU_FL, _
                                 l_bd.KIN, _
                                 True, _
                                 "エラー表示する")
            FK23Uri.AutoCalc_Genka(l_bd.DENKU_CD, _
                                   l_bd.HIN_SYU_BNR, _
                                   l_bd.SUR, _
                                   l_bd.GENTANKA, _
                                   l_bd.TUKISU, _
                                   l_bd.NISSU, _
                                   l_bd.GENKA, _
                                   True, _
                                   "エラー表示する")
            '税額計算
            Select Case PO_UriDen.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenUti
                    Com07.COM07_CalcZeiOff(l_bd.KIN, l_bd.ZEIRIT, Com07.Com07_Zeikbn.Uti, m_TargetToksk.TAX_HSU_FL, l_bd.ZEIOFF, l_bd.ZEI)
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.MeisaiSoto
                    Com07.COM07_CalcZeiOff(l_bd.KIN, l_bd.ZEIRIT, Com07.Com07_Zeikbn.Soto, m_TargetToksk.TAX_HSU_FL, l_bd.ZEIOFF, l_bd.ZEI)
                Case Else
                    l_bd.ZEIOFF = l_bd.KIN
                    l_bd.ZEI = 0
            End Select

            ' The day count includes both end dates. For example, 20240301 to 20240331 gives "決算調整
            ' 03/01-03/31 31日分".
            l_bd.BIKOU = "決算調整 " & _
                         l_bd.KIKAN_FROM.Substring(4, 2) & "/" & l_bd.KIKAN_FROM.Substring(6, 2) & "-" & _
                         l_bd.KIKAN_TO.Substring(4, 2) & "/" & l_bd.KIKAN_TO.Substring(6, 2) & " " & _
                         DateDiff(DateInterval.Day, CDate(Com06.Com06_DayFmt(l_bd.KIKAN_FROM)), CDate(Com06.Com06_DayFmt(l_bd.KIKAN_TO))) + 1 & "日分"

            l_bd.INPMAN = FK01.gstrInpMan
            l_bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            ' The base fee is copied only for lines that started in the current closing period
            ' (l_intDaychange = 0). Carried-in lines leave KihonLine as set by Initialize.
            If m_chkKihonKeijo And l_intDaychange = 0 Then
                '基本料計上を行う設定の場合は基本料計上処理を行う
                With l_bd.KihonLine
                    .KAZEI_CD = PI_JyuMei.KihonLine.KAZEI_CD
                    .ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, .KAZEI_CD, PO_UriDen.DEN_YMD)
                    .TANKA = PI_JyuMei.KihonLine.TANKA
                    .KIN = PI_JyuMei.KihonLine.KIN
                    .GENTANKA = PI_JyuMei.KihonLine.GENTANKA
                    .GENKA = PI_JyuMei.KihonLine.GENKA

                    '消費税額計算
                    Select Case PO_UriDen.TAX_PROC_FL
                        Case FKDef.genmTaxProcFl.DenUti
                            Com07.COM07_CalcZeiOff(.KIN, .ZEIRIT, Com07.Com07_Zeikbn.Uti, m_TargetToksk.TAX_HSU_FL, .ZEIOFF, .ZEI)
                        Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.MeisaiSoto
                            Com07.COM07_CalcZeiOff(.KIN, .ZEIRIT, Com07.Com07_Zeikbn.Soto, m_TargetToksk.TAX_HSU_FL, .ZEIOFF, .ZEI)
                        Case Else
                            .ZEIOFF = .KIN
                            .ZEI = 0
                    End Select
                    .KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                End With

            End If

            PO_UriDen.Bd.Add(l_bd)

            SetUriden_MaeMei = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try
    End Function


    ''' <summary>
    ''' 決算繰越伝票(繰越額はマイナス)
    ''' 決算後伝票
    ''' ・決算日の翌日を伝票日付とする伝票。主に翌年の累計データ計上用
    ''' </summary>
    ''' <param name="PI_motoDen"></param>
    ''' <param name="PO_Uriden"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function SetUriden_Ato(ByRef PI_motoDen As CLS_D11_Uri.gtypUriHd, ByRef PO_Uriden As CLS_D11_Uri.gtypUriHd, _
                                  ByRef PO_ErrMsg As String) As Integer

        Dim l_intRtn As Integer

        SetUriden_Ato = -255

        Try
            PO_ErrMsg = ""

            PO_Uriden.DEN_YMD = Com06.Com06_99toDD(m_KessanNextYmd)
            '決算年月日
            l_intRtn = FK01.FK01_CalcKessanYmd(PO_Uriden.DEN_YMD, PO_Uriden.SETL_YMD)
            If l_intRtn < 0 Then
                PO_ErrMsg = "決算年月日の算出に失敗しました"
                Exit Try
            End If
            '月次締切年月日
            l_intRtn = FK01.FK01_CalcMonSimYmd(PO_Uriden.DEN_YMD, PO_Uriden.MON_SIMYMD)
            If l_intRtn < 0 Then
                PO_ErrMsg = "月次締切日の算出に失敗しました"
                Exit Try
            End If
            '単月ベースの場合
            If PO_Uriden.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                ' Only Tudo slips get a new closing date; other types keep the one copied from the
                ' first slip.
                PO_Uriden.SIME_YMD = Com06.Com06_DDto99(PO_Uriden.DEN_YMD)
            End If

            PO_Uriden.TEKI_NM = PI_motoDen.TEKI_NM.Replace("決算前", "決算後")

            PO_Uriden.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            ' Each modified line is written back to the same position with RemoveAt and Insert.
            ' Running backwards keeps each index pointing at the right line while this happens.
            For i As Integer = PO_Uriden.Bd.Count - 1 To 0 Step -1

                '繰越額は基本項目か否かに関わり無く全てマイナス
                If PO_Uriden.Bd(i).LINE_NO < FK01.gunyTAX_LAST_LINE_NO Then

                    Dim l_Bd As New CLS_D11_Uri.gtypUriBd
                    l_Bd = PO_Uriden.Bd(i)

                    l_Bd.KIN = l_Bd.KIN * (-1)
                    l_Bd.GENKA = l_Bd.GENKA * (-1)

                    '消費税額計算
                    Select Case PO_Uriden.TAX_PROC_FL
                        Case FKDef.genmTaxProcFl.DenUti
                            Com07.COM07_CalcZeiOff(l_Bd.KIN, l_Bd.ZEIRIT, Com07.Com07_Zeikbn.Uti, m_TargetToksk.TAX_HSU_FL, l_Bd.ZEIOFF, l_Bd.ZEI)
                        Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.MeisaiSoto
                            Com07.COM07_CalcZeiOff(l_Bd.KIN, l_Bd.ZEIRIT, Com07.Com07_Zeikbn.Soto, m_TargetToksk.TAX_HSU_FL, l_Bd.ZEIOFF, l_Bd.ZEI)
                        Case Else
                            l_Bd.ZEIOFF = l_Bd.KIN
                            l_Bd.ZEI = 0
                    End Select
                    l_Bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

                    '基本料計上を行っている場合
                    If m_chkKihonKeijo Then
                        With l_Bd.KihonLine
                            .KIN = .KIN * (-1)
                            .GENKA = .GENKA * (-1)

                            '消費税額計算
                            Select Case PO_Uriden.TAX_PROC_FL
                                Case FKDef.genmTaxProcFl.DenUti
                                    Com07.COM07_CalcZeiOff(.KIN, .ZEIRIT, Com07.Com07_Zeikbn.Uti, m_TargetToksk.TAX_HSU_FL, .ZEIOFF, .ZEI)
                                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.MeisaiSoto
                                    Com07.COM07_CalcZeiOff(.KIN, .ZEIRIT, Com07.Com07_Zeikbn.Soto, m_TargetToksk.TAX_HSU_FL, .ZEIOFF, .ZEI)
                                Case Else
                                    .ZEIOFF = .KIN
                                    .ZEI = 0
                            End Select
                            .KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                        End With
                    End If

                    PO_Uriden.Bd.RemoveAt(i)
                    PO_Uriden.Bd.Insert(i, l_Bd)
                Else
                    Dim l_Bd As New CLS_D11_Uri.gtypUriBd
                    l_Bd = PO_Uriden.Bd(i)

                    l_Bd.IKKATUZEI = l_Bd.IKKATUZEI * (-1)
                    l_Bd.CNTER = 1
                    l_Bd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

                    PO_Uriden.Bd.RemoveAt(i)
                    PO_Uriden.Bd.Insert(i, l_Bd)
                End If
            Next

            Return 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try
    End Function


    ''' <summary>
    ''' 決算前調整伝票用の集計日付を求める
    ''' </summary>
    ''' <param name="PI_KonSimeYmd">当月締日</param>
    ''' <param name="PI_SimeYmd1">締日</param>
    ''' <param name="PI_ChuketMD">中間決算日</param>
    ''' <param name="PI_HonketMD">本決算日</param>
    ''' <param name="PO_PreSimeYmd">前回締日</param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Calc_PreSimeYmd(ByVal PI_KonSimeYmd As String, ByRef PI_SimeYmd1 As String, _
                                     ByRef PI_ChuketMD As String, ByRef PI_HonketMD As String, _
                                     ByRef PO_PreSimeYmd As String, ByRef PO_ErrMsg As String) As Integer

        Calc_PreSimeYmd = -255

        Try

            PO_PreSimeYmd = Space(8)

            Dim l_strSimeYmd As String = Com06.Com06_DDto99(PI_KonSimeYmd)

            ' The slash form is split into its first seven characters (year and month) and its
            ' last two (day).
            Dim l_strSimeYmdSepa As String = Com06.ToYMDFormat(l_strSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            Dim l_strSimeYmSepa As String = Left(l_strSimeYmdSepa, 7)
            Dim l_strSimeDDStr As String = Right(l_strSimeYmdSepa, 2)

            '前回の締日を求める
            If PI_SimeYmd1 < l_strSimeDDStr Then
                PO_PreSimeYmd = Left(PI_KonSimeYmd, 6) & PI_SimeYmd1
                PO_PreSimeYmd = Com06.Com06_99toDD(PO_PreSimeYmd)
            Else
                PO_PreSimeYmd = l_strSimeYmSepa & "/01"
                PO_PreSimeYmd = DateAdd("m", -1, PO_PreSimeYmd).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                PO_PreSimeYmd = Left(PO_PreSimeYmd, 6) & PI_SimeYmd1
                PO_PreSimeYmd = Com06.Com06_99toDD(PO_PreSimeYmd)
            End If


            '中間決算の計算日
            Dim l_strCalChuket As String
            If PI_ChuketMD.Trim <> "" Then
                ' A month-day earlier than the closing month-day lies in the same year; otherwise
                ' it lies in the year before. For example, closing month-day "0420" with "0331"
                ' gives the same year's 0331, while closing month-day "0320" gives the year
                ' before.
                If PI_ChuketMD < Right(l_strSimeYmd, 4) Then
                    l_strCalChuket = Left(l_strSimeYmd, 4) & PI_ChuketMD
                Else
                    l_strCalChuket = CInt(Left(l_strSimeYmd, 4)) - 1 & PI_ChuketMD
                End If
                l_strCalChuket = Com06.Com06_99toDD(l_strCalChuket)
            Else
                l_strCalChuket = Space(8)
            End If

            '本決算の計算日
            Dim l_strCalHonket As String
            If PI_HonketMD.Trim <> "" Then
                If PI_HonketMD < Right(l_strSimeYmd, 4) Then
                    l_strCalHonket = Left(l_strSimeYmd, 4) & PI_HonketMD
                Else
                    l_strCalHonket = CInt(Left(l_strSimeYmd, 4)) - 1 & PI_HonketMD
                End If
                l_strCalHonket = Com06.Com06_99toDD(l_strCalHonket)
            Else
                l_strCalHonket = Space(8)
            End If
            '本決算日・中間決算日が前回締日と当月締日の間にあればそちらを採用
            If l_strCalHonket.Trim <> "" AndAlso PO_PreSimeYmd < l_strCalHonket AndAlso l_strCalHonket < PI_KonSimeYmd Then
                PO_PreSimeYmd = l_strCalHonket
            ElseIf l_strCalChuket.Trim <> "" AndAlso PO_PreSimeYmd < l_strCalChuket AndAlso l_strCalChuket < PI_KonSimeYmd Then
                PO_PreSimeYmd = l_strCalChuket
            End If

            Calc_PreSimeYmd = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 決算繰越計算書内訳リストの見出し作成
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function KessanList_Make(ByRef PO_ErrMsg As String) As Integer
        Dim l_sql As New System.Text.StringBuilder

        KessanList_Make = -255

        Try
            Dim l_sw As New System.IO.StreamWriter(m_ListPath, False)
            l_sw.WriteLine("")

            l_sql.Length = 0
            l_sql.Append("受注No" & vbTab)
            l_sql.Append("得意先略名" & vbTab)
            l_sql.Append("現場名" & vbTab)
            l_sql.Append("商品コード" & vbTab)
            l_sql.Append("期間FROM" & vbTab)
            l_sql.Append("期間TO" & vbTab)
            l_sql.Append("数量" & vbTab)
            l_sql.Append("単価" & vbTab)
            l_sql.Append("金額" & vbTab)
            If m_chkKihonKeijo Then l_sql.Append("基本料" & vbTab)
            l_sql.Append("合計額" & vbTab)
            l_sql.Append("備考")
            l_sw.WriteLine(l_sql.ToString)
            l_sw.Close()
            l_sw.Dispose()

            KessanList_Make = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Appends one tab-separated line per detail line of PI_UriDen to m_ListPath. Text fields are
    ''' enclosed in double quotes and numbers are formatted with the configured decimal places. Each
    ''' line ends with a tab after the remarks field.
    ''' </summary>
    Private Function KessanList_Add(ByRef PI_JyuDen As CLS_D06_Jyu.gtypJyuHd, ByRef PI_UriDen As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim l_sql As New System.Text.StringBuilder

        Dim l_sw As System.IO.StreamWriter = Nothing

        KessanList_Add = -255

        Try
            l_sw = New System.IO.StreamWriter(m_ListPath, True)

            For i As Integer = 0 To PI_UriDen.Bd.Count - 1
                l_sql.Length = 0
                l_sql.Append("""" & PI_JyuDen.JYU_NO & """" & vbTab)
                l_sql.Append("""" & PI_JyuDen.TOKSK_RM & """" & vbTab)
                l_sql.Append("""" & PI_JyuDen.GENBA_NM1.Trim & PI_JyuDen.GENBA_NM2.Trim & """" & vbTab)
                l_sql.Append("""" & PI_UriDen.Bd(i).HIN_CD & """" & vbTab)
                l_sql.Append("""" & Com06.Com06_DayFmt(PI_UriDen.Bd(i).KIKAN_FROM) & """" & vbTab)
                l_sql.Append("""" & Com06.Com06_DayFmt(PI_UriDen.Bd(i).KIKAN_TO) & """" & vbTab)
                l_sql.Append(Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_UriDen.Bd(i).SUR.ToString, FK01.gKetaSUR_SYOSU_DISP)) & vbTab)
                l_sql.Append(Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_UriDen.Bd(i).TANKA.ToString, FK01.gKetaTANKA_SYOSU_DISP)) & vbTab)
                l_sql.Append(Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_UriDen.Bd(i).KIN.ToString, 0)) & vbTab)
                If m_chkKihonKeijo Then
                    l_sql.Append(Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(PI_UriDen.Bd(i).KihonLine.KIN.ToString, 0)) & vbTab)
                End If
                ' For Tudo slips the total also includes IKKATUZEI. Other slip types add only the
                ' amount and, when enabled, the base fee.
                If PI_UriDen.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                    If m_chkKihonKeijo Then
                        l_sql.Append(Com06.ToCurrency((PI_UriDen.Bd(i).KIN + PI_UriDen.Bd(i).KihonLine.KIN + PI_UriDen.Bd(i).IKKATUZEI).ToString) & vbTab)
                    Else
                        l_sql.Append(Com06.ToCurrency((PI_UriDen.Bd(i).KIN + PI_UriDen.Bd(i).IKKATUZEI).ToString) & vbTab)
                    End If
                Else
                    If m_chkKihonKeijo Then
                        l_sql.Append(Com06.ToCurrency((PI_UriDen.Bd(i).KIN + PI_UriDen.Bd(i).KihonLine.KIN).ToString) & vbTab)
                    Else
                        l_sql.Append(Com06.ToCurrency(PI_UriDen.Bd(i).KIN.ToString) & vbTab)
                    End If
                End If
                l_sql.Append("""" & PI_UriDen.Bd(i).BIKOU & """" & vbTab)
                l_sw.WriteLine(l_sql.ToString)
            Next

            l_sw.Close()
            l_sw.Dispose()
            l_sw = Nothing

            KessanList_Add = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        End Try
    End Function


#Region "計上取消処理"
    ''' <summary>
    ''' 決算売上計上取消処理
    ''' </summary>
    ''' <param name="PI_KessanYmd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FncKessanDeleteSyori(ByVal PI_KessanYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer
        Dim l_intRtn As Integer
        Dim l_strSvrDateTime As String
        Dim l_bolTranStart As Boolean = False

        FncKessanDeleteSyori = -255

        Try

            PO_ErrMsg = ""

            If m_clsToksk Is Nothing Then m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            If m_clsJyu Is Nothing Then m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)
            If m_clsUri Is Nothing Then m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)

            l_intRtn = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            If l_intRtn <> 0 Then
                If l_intRtn = 15 Then
                    'データが取得できなかった場合
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "（課税区分マスタのデータが空です。）"
                End If
                Exit Try
            End If

            '前年最終日・当年初日を設定
            m_KessanYmd = PI_KessanYmd

            'システムデータベース時間を取得
            l_strSvrDateTime = FK01.gcnnMain.GetSvrTime(False)

            'トランザクションの開始
            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            l_bolTranStart = True


            '決算データの取消を行う
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet()

            ' The bar's maximum is reset by each DeleteKessan_Uriden pass to the number of slips
            ' it finds.
            m_frmSyori.SetBarValue(1, 0, 0)

            '①決算売上伝票の物理削除
            l_intRtn = DeleteKessan_Uriden(l_strSvrDateTime, enmUriType.Kessan, PO_ErrMsg, True)
            If l_intRtn < 0 Then Exit Try

            '②決算後繰越売上伝票の物理削除
            l_intRtn = DeleteKessan_Uriden(l_strSvrDateTime, enmUriType.HenkUri, PO_ErrMsg, True)
            If l_intRtn < 0 Then Exit Try


            ' Commits only after both passes succeed. Skipped slips stay in place and still hold
            ' their closing date.
            FK01.gcnnMain.Commit()
            l_bolTranStart = False

            FncKessanDeleteSyori = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace
            Dim stackFrame As StackFrame
            stackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod().Name
        Finally
            '異常終了の場合はロールバック
            If l_bolTranStart Then
                FK01.gcnnMain.RollBack()
                l_bolTranStart = False
            End If
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function
#End Region


End Module
