' Creates or refreshes the shipping and sales records that come from one order number.
' SyukkaProc_2 loads the order header and its body lines into m_dtJyu and checks the site and
' customer usage flags. It then asks g_clsSyukka for shipping data already stored for that order.
' With none, WriteDataToDb inserts shipping rows, a rental sales slip and a sales slip, and sets
' the shipped flags. With some, KousinUriDataToDb rewrites those shipping rows and the sales slips
' linked to them. Both paths share the module fields, so ReadJyuData_byJDataNo must run first and
' Insert_D08_SYUKKA must run before Insert_UriData.
Option Explicit On

Imports MiteRio.CLS_D08_Syukka
Imports MiteRio.CLS_D11_Uri

''' <summary>
''' All fields below are Module fields, shared by every caller, so each SyukkaProc_2 call replaces
''' what the previous call left in them. The helper methods read these fields instead of taking
''' parameters, which is why the order in which they are called matters.
''' </summary>
Module MDL_D06_SYUKKA_2
#Region "デリゲート"
#End Region

#Region "内部定数"
#End Region

#Region "構造体・列挙体"
    ''' <summary>
    ''' Chooses which sales slip Insert_UriData and Update_UriData build from the same order rows.
    ''' Rental takes body lines whose product kind class is Rent_Ikkatu or Rent_HigimeIkkatu and
    ''' always dates the slip by START_YMD. Hanbai takes the other body lines and dates the slip by
    ''' START_YMD or HAIT_YMD, according to gunySYUKKA_URI_YMD.
    ''' </summary>
    Private Enum enmUriDenType As Integer
        Rental = 0
        Hanbai = 1
    End Enum
#End Region

#Region "publicメンバー変数"
#End Region

#Region "プライベートメンバー変数"
    ''' <summary>
    ''' Result of the joined order query: one row per order body line, with the header columns
    ''' repeated on every row, so row 0 serves as the header source. Its SYUKKA_DATA_NO column
    ''' starts at 0, and Insert_D08_SYUKKA stores each new shipping number there for the sales lines
    ''' to pick up.
    ''' </summary>
    Private m_dtJyu As DataTable

    ''' <summary>
    ''' JMEI_SEQ of every body line that got a new shipping record in Insert_D08_SYUKKA;
    ''' Update_JyuSyukkaFl marks exactly these lines as fully shipped. Update_D08_SYUKKA resets it
    ''' to an empty list and adds nothing to it.
    ''' </summary>
    Private m_syukkaJMeiSeq As List(Of Integer)

    ''' <summary>
    ''' Shipping records already stored for the order, read in SyukkaProc_2; a non-empty list
    ''' selects the update path. Update_D08_SYUKKA writes the refreshed entries back. Update_UriData
    ''' uses their SYUKKA_DATA_NO and M62_HIN_SYU_BNR to find the linked sales slips.
    ''' </summary>
    Private m_KizonSyukkaData_Lst As List(Of gtypSyukka)      '出荷データクラス

    Private m_dtUri As DataTable
#End Region

    '2020/02/07 最新化・仕掛(検収データの処理)
    '----- ここから -----
#Region "出荷処理"

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷処理を行う
    '　引数：I PI_JDataNo　：　受注データNo
    '　　　：I PI_CanCommit　：　この関数内でコミットするか（True:コミットする、False:コミットしない）
    '　　　：O PO_ErrMsg　：　エラーメッセージ
    '　　　：O PO_SaiWrnMsg　：　再確認警告メッセージ
    '　戻値：0以上：正常
    '　　　：-100 ：再確認エラー、-150：ロックエラー
    '　　　：上記以外の負数：異常
    '-----------------------------------------------------------------------------------------------
    Public Function SyukkaProc_2(ByVal PI_JDataNo As Integer, _
                                 ByVal PI_CanCommit As Boolean,
                                 ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Set from the GetDenpyoLst result: True means shipping data for this order already
        ' exists, and the update path runs instead of the insert path.
        Dim KennOrMiKennFl As Boolean
        Dim intRtn As Integer
        Dim ds As DataSet = Nothing

        ' The result starts as RTN_ERR so that every GoTo PROC_EXIT reports failure, unless a
        ' branch has stored a more specific code first.
        SyukkaProc_2 = RTN_ERR
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' A fresh list per call keeps records from an earlier order out of the update path.
            m_KizonSyukkaData_Lst = New List(Of gtypSyukka)
            ds = New DataSet

            ' Must run before ErrCheck_Syukka and every step after it, because they all read
            ' m_dtJyu. This call replaces m_dtJyu only when it succeeds.
            intRtn = ReadJyuData_byJDataNo(PI_JDataNo, ds, PO_ErrMsg)
            If intRtn < 0 Then GoTo PROC_EXIT
            intRtn = ErrCheck_Syukka(PO_ErrMsg)
            If intRtn < 0 Then GoTo PROC_EXIT

            ' The search condition object lives on the shared g_clsSyukka, so it is reset first.
            ' Both ends of the range are then set to the same number, which limits the search to
            ' this one order.
            g_clsSyukka.m_Joken.Initialize()
            g_clsSyukka.m_Joken.JDataNo_Fr = PI_JDataNo
            g_clsSyukka.m_Joken.JDataNo_To = PI_JDataNo
            intRtn = g_clsSyukka.GetDenpyoLst(m_KizonSyukkaData_Lst, PO_ErrMsg)

            ' RTN_OK means stored records were found and 15 is taken as the no-data answer. Any
            ' other value aborts with RTN_ERR.
            Select Case intRtn
                Case RTN_OK '対象データあり
                    KennOrMiKennFl = True
                Case 15  '対象データ無し
                    KennOrMiKennFl = False
                Case Else 'エラー
                    SyukkaProc_2 = RTN_ERR
                    GoTo PROC_EXIT
            End Select
            '既存の出荷データが無い場合は新規に登録する
            If KennOrMiKennFl = False Then
                intRtn = WriteDataToDb(PI_JDataNo, PI_CanCommit, PO_ErrMsg, PO_SaiWrnMsg)
                ' Lock and reconfirm codes pass through unchanged so the caller can ask the user
                ' again or retry. Every other failure is folded into RTN_ERR, and the message left
                ' by the callee stays in PO_ErrMsg.
                If intRtn = RTN_NG_RECONFIRM OrElse intRtn = RTN_NG_LOCK Then
                    SyukkaProc_2 = intRtn
                    GoTo PROC_EXIT
                ElseIf intRtn <> RTN_OK Then
                    SyukkaProc_2 = RTN_ERR
                    GoTo PROC_EXIT
                End If
            Else
                '既存の出荷データがある場合は売上データを更新する

                intRtn = KousinUriDataToDb(PI_JDataNo, PI_CanCommit, PO_ErrMsg, PO_SaiWrnMsg)
                If intRtn = RTN_NG_RECONFIRM OrElse intRtn = RTN_NG_LOCK Then
                    SyukkaProc_2 = intRtn
                    GoTo PROC_EXIT
                ElseIf intRtn <> RTN_OK Then
                    SyukkaProc_2 = RTN_ERR
                    GoTo PROC_EXIT
                End If
            End If

            SyukkaProc_2 = RTN_OK

        Catch ex As Exception
            ' The catch reports the exception text plus the declaring type and name of frame 0,
            ' which is the method running this catch. The same pattern repeats in most methods
            ' below and leaves the RTN_ERR result in place.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

' Target of every GoTo; the function returns whatever was last assigned to its name.
PROC_EXIT:
        Exit Function
    End Function


    ''' <summary>
    ''' Loads the order identified by PI_JDataNo into m_dtJyu and also returns it through PO_ds. The
    ''' query joins the order header D06 to its body D07 and to the product kind (M62), customer
    ''' (M32), product (M52) and site (M33) masters, each restricted to gstrKaiCd. Values are
    ''' concatenated into the SQL text, with single quotes in the company code doubled first.
    ''' Returns RTN_OK, or RTN_ERR with a message when the query fails, returns no rows, or throws.
    ''' </summary>
    Private Function ReadJyuData_byJDataNo(ByVal PI_JDataNo As Integer, ByRef PO_ds As DataSet,
                                           ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer

        ReadJyuData_byJDataNo = RTN_ERR
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D06.JDATA_NO, ")
            strSQL.AppendLine(" D06.JYU_NO, ")
            strSQL.AppendLine(" D06.DEN_YMD, ")
            strSQL.AppendLine(" D06.START_YMD, ")
            strSQL.AppendLine(" D06.HAIT_YMD, ")
            strSQL.AppendLine(" D06.HAIT_TIME, ")
            strSQL.AppendLine(" D06.SIME_YMD_FL, ")
            strSQL.AppendLine(" D06.SIME_YMD_FIRST, ")
            strSQL.AppendLine(" D06.TOKSK_TNO, ")
            strSQL.AppendLine(" D06.TOKSK_CD, ")
            strSQL.AppendLine(" D06.TOKSK_NM1, ")
            strSQL.AppendLine(" D06.TOKSK_NM2, ")
            strSQL.AppendLine(" D06.GENBA_CD, ")
            strSQL.AppendLine(" D06.GENBA_NM1, ")
            strSQL.AppendLine(" D06.GENBA_NM2, ")
            strSQL.AppendLine(" D06.GOTANTOU, ")
            strSQL.AppendLine(" D06.GENKAKE_FL, ")
            strSQL.AppendLine(" D06.SIME_TYPE, ")
            strSQL.AppendLine(" D06.TAX_PROC_FL, ")
            strSQL.AppendLine(" D06.TAN_CD, ")
            strSQL.AppendLine(" D06.BUKA_CD, ")
            strSQL.AppendLine(" D06.JIGYOU_CD, ")
            strSQL.AppendLine(" D06.UNSO_TAN_CD, ")
            strSQL.AppendLine(" D06.KENMEI, ")
            strSQL.AppendLine(" D06.POST_NO, ")
            strSQL.AppendLine(" D06.ADR1, ")
            strSQL.AppendLine(" D06.ADR2, ")
            strSQL.AppendLine(" D06.TELNO, ")
            strSQL.AppendLine(" D06.TEKI_CD, ")
            strSQL.AppendLine(" D06.TEKI_NM, ")
            strSQL.AppendLine(" D06.MEMO, ")
            strSQL.AppendLine(" D06.CHECK_FL, ")
            strSQL.AppendLine(" D06.DENHA_FL, ")
            strSQL.AppendLine(" D06.KAISYA_CD, ")
            strSQL.AppendLine(" D06.TRK_YMD, ")
            strSQL.AppendLine(" D06.MNT_YMD, ")
            strSQL.AppendLine(" D06.CHG_YMD, ")
            strSQL.AppendLine(" D06.INPMAN, ")
            strSQL.AppendLine(" D06.CNTER, ")
            strSQL.AppendLine(" D07.JMEI_SEQ, ")
            strSQL.AppendLine(" D07.LINE_NO, ")
            strSQL.AppendLine(" D07.GYO_SYU_FL, ")
            strSQL.AppendLine(" D07.DENKU_CD, ")
            strSQL.AppendLine(" D07.SYUKKA_FL, ")
            strSQL.AppendLine(" D07.SOUKO_CD, ")
            strSQL.AppendLine(" D07.HIN_CD, ")
            strSQL.AppendLine(" D07.HIN_NM1, ")
            strSQL.AppendLine(" D07.KIKAKU, ")
            strSQL.AppendLine(" D07.HIN_SYU_CD, ")
            strSQL.AppendLine(" D07.KAZEI_CD, ")
            strSQL.AppendLine(" D07.ZEIRIT, ")
            strSQL.AppendLine(" D07.SUR, ")
            strSQL.AppendLine(" D07.TANI_NM, ")
            strSQL.AppendLine(" D07.TANKA, ")
            strSQL.AppendLine(" D07.KIN, ")
            strSQL.AppendLine(" D07.ZEIOFF, ")
            strSQL.AppendLine(" D07.ZEI, ")
            strSQL.AppendLine(" D07.IKKATUZEI, ")
            strSQL.AppendLine(" D07.GENTANKA, ")
            strSQL.AppendLine(" D07.GENKA, ")
            strSQL.AppendLine(" D07.HAIT_KBN, ")
            strSQL.AppendLine(" D07.HENK_KBN, ")
            strSQL.AppendLine(" D07.HENK_YMD, ")
            strSQL.AppendLine(" D07.TUKISU, ")
            strSQL.AppendLine(" D07.NISSU, ")
            strSQL.AppendLine(" D07.HOSYO_NISSU, ")
            strSQL.AppendLine(" D07.IDLE_VALID_FL, ")
            strSQL.AppendLine(" D07.BIKOU, ")
            strSQL.AppendLine(" D07.SIRSK_CD, ")
            strSQL.AppendLine(" D07.CHECK_MK, ")
            strSQL.AppendLine(" M62.HIN_SYU_BNR AS M62_HIN_SYU_BNR, ")
            strSQL.AppendLine(" M52.KAZEI_URICD AS M52_KAZEI_URICD, ")
            strSQL.AppendLine(" M52.KAZEI_SIRCD AS M52_KAZEI_SIRCD, ")
            strSQL.AppendLine(" M52.JISYA_TASYA_FL AS M52_JISYA_TASYA_FL, ")
            strSQL.AppendLine(" M52.TANI_JUR AS M52_TANI_JUR, ")
            strSQL.AppendLine(" M52.JISYA_TASYA_FL AS M52_JISYA_TASYA_FL, ")
            strSQL.AppendLine(" M52.ZAIKO_YOUHI AS M52_ZAIKO_YOUHI, ")
            strSQL.AppendLine(" M32.KNG_HSU_FL AS M32_KNG_HSU_FL, ")
            strSQL.AppendLine(" M32.TAX_HSU_FL AS M32_TAX_HSU_FL, ")
            strSQL.AppendLine(" M32.SIYO_KBN AS M32_SIYO_KBN, ")
            '2014/02/26 e-mix現場CD採番対応 Start
            strSQL.AppendLine(" ISNULL(M33.SIYO_KBN," & FKDef.genmSiyoKbn.SiyoOn & ") AS M33_SIYO_KBN, ")
            '2014/02/26 e-mix現場CD採番対応 End
            strSQL.AppendLine(" 0  AS SYUKKA_DATA_NO ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D06_JYU_HD AS D06 ")
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            strSQL.AppendLine("   D07.JDATA_NO = D06.JDATA_NO AND ")
            strSQL.AppendLine("   D07.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS M62 ON ")
            strSQL.AppendLine("   M62.HIN_SYU_CD = D07.HIN_SYU_CD AND ")
            strSQL.AppendLine("   M62.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine("   M32.TOKSK_CD = D06.TOKSK_CD AND ")
            strSQL.AppendLine("   M32.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("   M52.HIN_CD = D07.HIN_CD AND ")
            strSQL.AppendLine("   M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine(" LEFT JOIN M33_GENBA AS M33 ON ")
            strSQL.AppendLine("   M33.TOKSK_CD = D06.TOKSK_CD AND ")
            strSQL.AppendLine("   M33.GENBA_CD = D06.GENBA_CD AND ")
            strSQL.AppendLine("   M33.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            strSQL.AppendLine("WHERE ")
            ' These conditions test D07 columns. An order without any body line that passes them
            ' therefore returns no rows at all, and the method fails with the zero-rows message.
            strSQL.AppendLine(" D07.LINE_NO < " & gunyTAX_LAST_LINE_NO & " AND ")
            strSQL.AppendLine(" D07.DENKU_CD <> '490' AND ")
            strSQL.AppendLine(" D06.JDATA_NO = " & PI_JDataNo & " AND ")
            strSQL.AppendLine(" D07.JDATA_NO = " & PI_JDataNo & " AND ")
            strSQL.AppendLine(" D06.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            ' Sorting by line number and then row kind fixes the order that row 0,
            ' ReturnSyukkaDataNo and the DataTable.Select lookups below depend on.
            strSQL.AppendLine("ORDER BY ")
            strSQL.AppendLine(" D07.LINE_NO, D07.GYO_SYU_FL ")

            intRtn = gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")
            If intRtn < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                GoTo PROC_EXIT
            ElseIf PO_ds.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "取得した受注データが０件です"
                GoTo PROC_EXIT
            End If

            m_dtJyu = PO_ds.Tables(0)

            ReadJyuData_byJDataNo = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    ''' <summary>
    ''' Rejects shipping when the site or the customer master is not marked in use. It reads row 0
    ''' because those columns are the same on every row, and returns RTN_OK only after both checks
    ''' pass.
    ''' </summary>
    Private Function ErrCheck_Syukka(ByRef PO_ErrMsg As String) As Integer

        ErrCheck_Syukka = RTN_ERR

        Try
            PO_ErrMsg = ""

            '現場の使用区分がNGの場合
            If Not IsDBNull(m_dtJyu.Rows(0)("M33_SIYO_KBN")) AndAlso CInt(m_dtJyu.Rows(0)("M33_SIYO_KBN")) <> FKDef.genmSiyoKbn.SiyoOn Then
                PO_ErrMsg = "現場の使用区分が「使用する」ではないため、出荷できません"
                GoTo PROC_EXIT
            End If

            '得意先の使用区分がNGの場合
            If CInt(m_dtJyu.Rows(0)("M32_SIYO_KBN")) <> FKDef.genmSiyoKbn.SiyoOn Then
                PO_ErrMsg = "得意先の使用区分が「使用する」ではないため、出荷できません"
                GoTo PROC_EXIT
            End If

            ErrCheck_Syukka = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:

    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷処理で作成した出荷データを出荷処理（画面）で読み込むために更新する
    '　引数：I PI_JDataNo　：　受注データNo
    '　　　：I PI_CanCommit　：　この関数内でコミットするか（True:コミットする、False:コミットしない）
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　　　：O PO_SaiWrnMsg　:再問い合わせのメッセージ
    '　戻値：0以上：正常、-100：再確認　,-150：ロックエラー、上記以外の負数：異常
    '-----------------------------------------------------------------------------------------------
    Private Function WriteDataToDb(ByVal PI_JdataNo As Integer, _
                                   ByVal PI_CanCommit As Boolean,
                                   ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Runs the first-time shipping path in this order: header lock and update, shipping rows,
        ' both sales slips, customer record update, and shipped flags. With PI_CanCommit True it
        ' owns the transaction and commits at the end. With False the caller's transaction is
        ' used, and nothing is committed or rolled back here. Lock and reconfirm codes from the
        ' customer lock are returned as they are; other failures return RTN_ERR.
        Dim strMntYmd As String
        Dim strYmd As String
        ' Stays True from BeginTrans until Commit, so the Finally block rolls back whenever the
        ' method leaves early, whether through GoTo PROC_EXIT or an exception. Leaving the Try by
        ' GoTo still runs Finally.
        Dim blnTrn As Boolean = False   'トランザクション開始フラグ
        Dim intRtn As Integer

        WriteDataToDb = RTN_ERR

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""


            If PI_CanCommit = True Then
                If gcnnMain.BeginTrans() <> RTN_OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                blnTrn = True
            End If

            '共通日付取得
            strMntYmd = gcnnMain.GetSvrTime(False)

            ' A single server timestamp, taken just before, is passed to every write so all rows
            ' from this run carry the same maintenance date. The order header is locked and
            ' updated before any dependent rows are written.
            intRtn = Update_D06_JYU_HD_Cnter(PI_JdataNo, PO_ErrMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            ' Must precede both Insert_UriData calls. It fills the SYUKKA_DATA_NO column of
            ' m_dtJyu that the sales lines copy, and builds the list of shipped body lines used by
            ' Update_JyuSyukkaFl.
            intRtn = Insert_D08_SYUKKA(strMntYmd, PO_ErrMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            ' Two separate sales slips may be written, the rental one first. Each is skipped
            ' inside Insert_UriData when no order line fits its kind.
            intRtn = Insert_UriData(enmUriDenType.Rental, strMntYmd, PO_ErrMsg, PO_SaiWrnMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            intRtn = Insert_UriData(enmUriDenType.Hanbai, strMntYmd, PO_ErrMsg, PO_SaiWrnMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            'ロックをかけてタイムスタンプチェック
            intRtn = g_clsTok.FncLockMyRec(g_Toksk.CD, PO_ErrMsg, g_Toksk.CNTER)
            ' The customer record is locked and its CNTER compared after the inserts. A lock or
            ' reconfirm result therefore still rolls back those inserts when this method owns the
            ' transaction.
            If intRtn = RTN_NG_LOCK OrElse intRtn = RTN_NG_RECONFIRM Then
                WriteDataToDb = intRtn
                GoTo PROC_EXIT
            ElseIf intRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            'M32_TOKSK更新
            '開始年月日（画面入力で無く、データの値を使用）
            strYmd = CStr(m_dtJyu.Rows(0)("START_YMD")).Trim
            ' The customer's continuation flag is updated using the billing destination held in
            ' g_Toksk and the START_YMD of row 0.
            intRtn = g_clsTok.Update_M32_TOKSK_SimeKeizokuFl(gstrKaiCd, g_Toksk.SEQSK_CD, strYmd, strMntYmd, PO_ErrMsg)
            If intRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            ' Runs last among the writes because it needs the sequence list that Insert_D08_SYUKKA
            ' built.
            intRtn = Update_JyuSyukkaFl(strMntYmd, PO_ErrMsg)
            If intRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            If PI_CanCommit = True Then
                gcnnMain.Commit()
                blnTrn = False
            End If

            WriteDataToDb = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Only rolls back a transaction this method started. When the caller owns the
            ' transaction, a failure is reported only through the return value.
            If PI_CanCommit = True Then
                If blnTrn = True Then
                    gcnnMain.RollBack()
                    blnTrn = False
                End If
            End If
        End Try

PROC_EXIT:
    End Function

    ''' <summary>
    ''' Locks the order header through g_clsUri and then updates it there. A negative lock result or
    ''' a failed update leaves RTN_ERR, with the message set by g_clsUri.
    ''' </summary>
    Public Function Update_D06_JYU_HD_Cnter(ByVal PI_JdataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intCntr As Integer

        Update_D06_JYU_HD_Cnter = RTN_ERR
        Try
            PO_ErrMsg = ""

            '----------------------------------------------------
            'D06_JYU_HDをロックしてCNTERチェック
            intCntr = g_clsUri.Lock_D06_JYU_HD(gstrKaiCd, PI_JdataNo, PO_ErrMsg, -1)
            If intCntr < 0 Then
                GoTo PROC_EXIT
            End If

            'D06_JYU_HD更新
            If g_clsUri.Update_D06_JYU_HD(gstrKaiCd, PI_JdataNo, PO_ErrMsg) <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            Update_D06_JYU_HD_Cnter = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    ''' <summary>
    ''' Creates one shipping record per Body row of m_dtJyu, in table order. Each record gets its
    ''' own number from FK01_GetSaiban_Oya, is inserted into D08, and gets a warehouse item row in
    ''' R31. When the line has a spec (KIKAKU), it also updates the unit master M57. A failure part
    ''' way leaves earlier rows written, so the surrounding transaction decides whether they stay.
    ''' </summary>
    Private Function Insert_D08_SYUKKA(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim i As Integer
        Dim dr As DataRow
        Dim strJyuInpMan As String
        Dim intHinSyuBnr As Integer
        Dim sytkStruc As gtypSyukka
        Dim strHinCD As String
        Dim strKikaku As String

        Insert_D08_SYUKKA = RTN_ERR

        Try
            PO_ErrMsg = ""

            ' Reset here so the list holds only the lines shipped by this run.
            m_syukkaJMeiSeq = New List(Of Integer)

            'データテーブルの全受注明細行を処理する
            For i = 0 To m_dtJyu.Rows.Count - 1
                dr = m_dtJyu.Rows(i)
                strJyuInpMan = CStr(dr("DENKU_CD")).Trim
                ' Only Body rows pass the check below. Rows of other kinds, such as base-charge
                ' lines, get no shipping record and keep SYUKKA_DATA_NO 0.
                intHinSyuBnr = dr("M62_HIN_SYU_BNR")

                'ボディー行も操作の対象にする
                If CType(dr("GYO_SYU_FL"), FKDef.genmGyoSyuFl) = FKDef.genmGyoSyuFl.Body Then
                    '出荷データレイアウトクラス（sytkStruc）にデータセット&データクラスCLS_D08_Syukkaを使ってデータベースへ登録
                    '受注データを使ってセットする　下記処理で登録するデータは同明細
                    '出荷データクラスに情報をセットする
                    sytkStruc = New gtypSyukka

                    sytkStruc.Initialize()
                    sytkStruc.Initialize()

                    sytkStruc.KAISYA_CD = CStr(dr("KAISYA_CD")).Trim
                    sytkStruc.JDATA_NO = dr("JDATA_NO")
                    sytkStruc.JYU_NO = CStr(dr("JYU_NO"))
                    sytkStruc.JMEI_SEQ = dr("JMEI_SEQ")
                    sytkStruc.SYUKKA_SUR = dr("SUR")
                    sytkStruc.START_YMD = dr("START_YMD")
                    sytkStruc.HAIT_YMD = dr("HAIT_YMD")
                    sytkStruc.TOKSK_CD = CStr(dr("TOKSK_CD"))
                    sytkStruc.GENBA_CD = CStr(dr("GENBA_CD"))
                    sytkStruc.SIME_TYPE = dr("SIME_TYPE")
                    ' Every shipping record made here gets the fixed slip code 'B10' instead of
                    ' the order line's own code.
                    sytkStruc.DENKU_CD = "B10"
                    sytkStruc.SOUKO_CD = CStr(dr("SOUKO_CD"))
                    sytkStruc.HIN_CD = CStr(dr("HIN_CD"))
                    sytkStruc.HIN_NM1 = CStr(dr("HIN_NM1"))
                    sytkStruc.KIKAKU = CStr(dr("KIKAKU"))
                    sytkStruc.HIN_SYU_CD = CStr(dr("HIN_SYU_CD"))
                    sytkStruc.SIRSK_CD = CStr(dr("SIRSK_CD"))
                    sytkStruc.HAIT_KBN = CStr(dr("HAIT_KBN"))
                    sytkStruc.HENK_KBN = CStr(dr("HENK_KBN"))
                    sytkStruc.HOSYO_NISSU = dr("HOSYO_NISSU")
                    sytkStruc.IDLE_VALID_FL = dr("IDLE_VALID_FL")
                    sytkStruc.TANKA = dr("TANKA")
                    sytkStruc.GENTANKA = dr("GENTANKA")

                    '出荷データの更新
                    '採番update_for_insert024

                    '出荷データNoの採番
                    If FK01_GetSaiban_Oya(True, "B", , sytkStruc.SYUKKA_DATA_NO, PO_ErrMsg) <> RTN_OK Then
                        ' The number is allocated with the key "B" straight into
                        ' sytkStruc.SYUKKA_DATA_NO, which the D08 insert, the R31 insert and the
                        ' write-back below all use. A numbering failure stops the loop before any
                        ' row for this line is written.
                        GoTo PROC_EXIT
                    End If

                    '出荷データ作成
                    If g_clsSyukka.Insert_D08_SYUKKA(sytkStruc, PI_MntYmd, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If

                    '倉庫品データ作成
                    If g_clsUri.Insert_R31_SOUKO_HIN_Syukka(gstrKaiCd, sytkStruc.SYUKKA_DATA_NO, PI_MntYmd, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If

                    '単品マスタ更新
                    strHinCD = CStr(dr("HIN_CD")).Trim
                    strKikaku = CStr(dr("KIKAKU")).Trim
                    '規格が指定されていない場合は更新を行わない
                    If strKikaku <> "" Then
                        If FK01_Update_M57_TANPIN_SoukoNow(strHinCD, strKikaku, PO_ErrMsg, "", 0) <> RTN_OK Then
                            GoTo PROC_EXIT
                        End If
                    End If

                    ' Writing the number back into the DataTable row is what lets
                    ' ReturnSyukkaDataNo link each sales line to its shipping record.
                    dr("SYUKKA_DATA_NO") = sytkStruc.SYUKKA_DATA_NO

                    '出荷済みの受注明細行をセット
                    m_syukkaJMeiSeq.Add(dr("JMEI_SEQ"))
                End If
            Next i

            Insert_D08_SYUKKA = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷処理で作成した出荷データから売上データを作成する
    '　引数：I PI_MntYmd　：　登録処理年月日
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　　　：O PO_SaiWrnMsg　:再問い合わせのメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：・本関数が完全に成功した場合には、m_syukkaJMeiSeqに出荷処理対象の受注明細SEQを
    '　　　　　格納しています。その格納した明細SEQに該当する受注明細に対して出荷済みフラグに
    '　　　　　「全出荷」をセットする処理を行って下さい。
    '　　　：・本関数が完全に成功した場合には、m_dtJyuの出荷データNo欄に出荷データNoがセット
    '　　　　　されています。
    '-----------------------------------------------------------------------------------------------
    Private Function Insert_UriData(ByVal PI_UriDenType As enmUriDenType,
                                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Builds and inserts one sales slip of the given kind from m_dtJyu. The header comes from
        ' row 0 and the bodies from the rental or sales builder; with no bodies, nothing is
        ' written and RTN_OK is returned. Otherwise the bodies are numbered, tax is set, and
        ' collection amounts are set for per-slip closing. Each body then gets its shipping
        ' number, and the slip is inserted with PI_MntYmd.
        Dim UriHd As New gtypUriHd
        Dim dr As DataRow
        Dim intSeqNo As Integer
        Dim intI As Integer
        Dim intJyuDataNo As Integer
        Dim intJyuMeiSeq As Integer

#Region "　***** 関数内処理 ***** "

        Insert_UriData = RTN_ERR
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '売上データヘッドへセットする項目をセット
            dr = m_dtJyu.Rows(0) 'ヘッダ項目は１レコード目の値をセット
            ' The header must be filled first, because the body builders read DEN_YMD, the
            ' rounding flags and GENKAKE_FL from it.
            If SetUriHdStruct(dr, UriHd, PI_UriDenType, PO_ErrMsg) < 0 Then
                GoTo PROC_EXIT
            End If

            '売上データボディへセットする項目をセット
            Select Case PI_UriDenType
                Case enmUriDenType.Rental
                    If SetUriBrStruct_Ikkatu(UriHd, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If
                Case Else
                    If SetUriBrStruct_Hanbai(UriHd, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If
            End Select

            ' Zero bodies means no order line fits this slip kind, which is not an error.
            If UriHd.Bd.Count > 0 Then
                '行No,SEQに値をセット
                intSeqNo = 0
                ' Body lines get MEI_SEQ and LINE_NO 1, 2, 3 and so on in list order, replacing
                ' the 0 set by SetUriBdStruct_Common; with three bodies, they become 1, 2 and 3.
                ' Each element is read, changed and stored back into the list.
                For intI = 0 To UriHd.Bd.Count - 1
                    Dim wFrHW As CLS_D11_Uri.gtypUriBd
                    wFrHW = UriHd.Bd(intI)
                    intSeqNo = intSeqNo + 1
                    wFrHW.MEI_SEQ = intSeqNo
                    wFrHW.LINE_NO = intSeqNo
                    UriHd.Bd(intI) = wFrHW
                Next

                '税額セット
                If g_clsUri.SetBdList_DenpyoZei(UriHd.TAX_PROC_FL, g_Toksk.TAX_HSU_FL, UriHd.GENKAKE_FL, False, g_TotalByZeirit, UriHd, , PO_ErrMsg) <> RTN_OK Then
                    GoTo PROC_EXIT
                End If

                ' Collection amounts, using the customer's per-slip collection code, are set only
                ' when the header's closing type is Tudo, and only after the tax step has run.
                If UriHd.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                    ''回収金額セット、まとめて集計、行番号採番
                    If g_clsUri.SetHd_KaisyuKin(g_Toksk.KAISYU_CD_TUDO, UriHd, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If
                End If

                '伝票集計、回収金額セットを行っていない場合

                '出荷データからの場合、同じ出荷No複数行作成の可能性があるので再度シーケンシャル発番を行う
                For intI = 0 To UriHd.Bd.Count - 1
                    Dim wBd As CLS_D11_Uri.gtypUriBd

                    ' A second pass after the tax step fills SYUKKA_DATA_NO. Only lines numbered
                    ' below gunyTAX_LAST_LINE_NO are touched, so any line at or above that number
                    ' keeps its value.
                    wBd = UriHd.Bd(intI)

                    If wBd.LINE_NO < gunyTAX_LAST_LINE_NO Then
                        intJyuDataNo = wBd.JDATA_NO
                        intJyuMeiSeq = wBd.JMEI_SEQ
                        ' Looks up the shipping number stored for this order line; -255 means no
                        ' row matched.
                        intSeqNo = ReturnSyukkaDataNo(intJyuDataNo, intJyuMeiSeq)
                        ' '590' lines take shipping number 0 whatever the lookup returned. For any
                        ' other code, a negative lookup stops the method before the slip is
                        ' inserted.
                        If wBd.DENKU_CD = "590" Then
                            '手数料の場合は売上データへ出荷No（データNo）を0としてセット
                            intSeqNo = 0
                        ElseIf intSeqNo < 0 Then
                            PO_ErrMsg = "売上データへ出荷データNoをセットする処理に失敗しました。"
                            GoTo PROC_EXIT
                        End If
                        wBd.SYUKKA_DATA_NO = intSeqNo
                        UriHd.Bd(intI) = wBd
                    End If
                Next

                ''売上データを１レコードDBへ登録する（更新処理年月日も同時にセット）
                If g_clsUri.InsertOneDenpyo_Syukka(UriHd, PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg) < 0 Then
                    GoTo PROC_EXIT
                End If
            End If

            Insert_UriData = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
#End Region
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷元(m_dtJyu)の情報から、受注データNo・受注SEQを指定されて、出荷データNoを返す
    '　引数：I PI_JdataNo　：　受注データNo
    '　　　：I PI_JMeiSeq　：　受注明細SEQ
    '　戻値：0以上：出荷データ系統につながる伝区の場合は出荷データNo
    '　　　：　　　出荷データ系統につながらない伝区の場合は0
    '　　　：上記以外の負数：異常
    '-----------------------------------------------------------------------------------------------
    Private Function ReturnSyukkaDataNo(ByVal PI_JdataNo As Integer, ByVal PI_JMeiSeq As Integer) As Integer
        ' Linear search of m_dtJyu for the first row whose JDATA_NO and JMEI_SEQ both match,
        ' returning its SYUKKA_DATA_NO, or -255 when none does. Rows other than Body rows share
        ' the JMEI_SEQ of their Body row but keep 0 in that column. Which value comes back
        ' therefore depends on which matching row comes first in the LINE_NO, GYO_SYU_FL order.
        Dim i As Integer

        ReturnSyukkaDataNo = -255

        For i = 0 To m_dtJyu.Rows.Count - 1
            If CInt(m_dtJyu.Rows(i)("JDATA_NO")) = PI_JdataNo AndAlso CInt(m_dtJyu.Rows(i)("JMEI_SEQ")) = PI_JMeiSeq Then
                ReturnSyukkaDataNo = m_dtJyu.Rows(i)("SYUKKA_DATA_NO")
                Exit For
            End If
        Next
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データボディ（一括・引当一括）へデータセットするための関数
    '    ：　売上データボディ項目でアクセス区分に依らない共通項目をDataSetする
    '　引数：I PI_dr　：　移し元となる受注データ
    '　　　：I PI_UriHd　：　移し先売上データヘッダ構造体
    '　　　：O PO_UriBd　：　移し先売上データボディ構造体
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：①当関数でセットする項目は「その伝票のヘッダーの情報」と「行伝区に応じたデータの在り処」で決まる
    '　　　：②DataSetでセットする戻り値（エラーメッセージ）を受けたら、データをセットし中止する
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriBdStruct_Common(ByRef PI_dr As DataRow, _
                                    ByRef PI_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PO_UriBd As CLS_D11_Uri.gtypUriBd, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Fills the body fields that do not depend on the slip kind and computes a first amount,
        ' cost and line tax. Callers run Initialize on PO_UriBd before calling, and may overwrite
        ' fields and recompute afterwards. Returns RTN_ERR with a detailed message when the order
        ' line code has no sales code mapping.
        SetUriBdStruct_Common = RTN_ERR
        Try
            PO_ErrMsg = ""

            ''新規と既存の伝票を区別するフラグに「更新しない」をセット
            PO_UriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            ' Zero placeholders; Insert_UriData numbers the lines after all bodies are collected.
            PO_UriBd.MEI_SEQ = 0
            PO_UriBd.LINE_NO = 0
            ' Order line codes map to sales codes: cash headers take the 52x code and all others
            ' the 51x code. For example, '412' on a cash header becomes '522', and on any other
            ' header '512'. SetUriHdStruct already turned non-taxable cash headers into credit, so
            ' such slips take the 51x code.
            Select Case CStr(PI_dr.Item("DENKU_CD")).Trim
                Case "410", "420"
                    Select Case PI_UriHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            PO_UriBd.DENKU_CD = "520"
                        Case Else
                            PO_UriBd.DENKU_CD = "510"
                    End Select
                Case "412", "422"
                    Select Case PI_UriHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            PO_UriBd.DENKU_CD = "522"
                        Case Else
                            PO_UriBd.DENKU_CD = "512"
                    End Select
                Case "413", "423"
                    Select Case PI_UriHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            PO_UriBd.DENKU_CD = "523"
                        Case Else
                            PO_UriBd.DENKU_CD = "513"
                    End Select
                Case "490"
                    PO_UriBd.DENKU_CD = "590"
                ' Any other code stops the build with a message naming the order number, data
                ' number, line sequence, line number and code.
                Case Else
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & _
                                "出荷対象の受注明細に予期しない伝区が入力されています。" & vbCrLf & _
                                "（受注No＝" & PI_UriHd.JYU_NO & vbCrLf & _
                                "  受注データNo＝" & PI_UriHd.JDATA_NO & vbCrLf & _
                                "　受注明細SEQ＝" & CInt(PI_dr.Item("JMEI_SEQ")) & vbCrLf & _
                                "　受注行No＝" & CInt(PI_dr.Item("LINE_NO")) & vbCrLf & _
                                "　伝区コード＝" & CStr(PI_dr.Item("DENKU_CD")).Trim & "）"
                    GoTo PROC_EXIT
            End Select
            PO_UriBd.JDATA_NO = PI_dr.Item("JDATA_NO")
            PO_UriBd.JYU_NO = CStr(PI_dr.Item("JYU_NO"))
            PO_UriBd.JMEI_SEQ = PI_dr.Item("JMEI_SEQ")
            PO_UriBd.JLINE_NO = PI_dr.Item("LINE_NO")
            PO_UriBd.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
            PO_UriBd.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
            PO_UriBd.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim
            PO_UriBd.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
            PO_UriBd.HIN_SYU_CD = CStr(PI_dr.Item("HIN_SYU_CD")).Trim
            '2014/04/03 車輛消去対応 Start -----------------------------------------------------------------
            PO_UriBd.HIN_SYU_BNR = PI_dr.Item("M62_HIN_SYU_BNR")
            '2014/04/03 車輛消去対応 End -------------------------------------------------------------------
            PO_UriBd.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
            PO_UriBd.HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim
            ' Period and month/day counts start empty. The rental builder later fills them from
            ' the order row, and the sales builder fills only NISSU for some codes.
            PO_UriBd.KIKAN_FROM = ""
            PO_UriBd.KIKAN_TO = ""
            PO_UriBd.TUKISU = 0
            PO_UriBd.NISSU = 0
            PO_UriBd.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
            PO_UriBd.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
            PO_UriBd.CHECK_MK = PI_dr.Item("CHECK_MK")
            PO_UriBd.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim
            PO_UriBd.TANKA = PI_dr.Item("TANKA")
            PO_UriBd.SUR = PI_dr.Item("SUR")
            PO_UriBd.GENTANKA = PI_dr.Item("GENTANKA")
            ' INPMAN comes from the logged-in user, not from the order row. The tax rate is then
            ' looked up for KAZEI_CD at the header's DEN_YMD. Amount, cost and line tax are
            ' computed in that order, since the tax step takes the amount just computed.
            PO_UriBd.INPMAN = gstrInpMan

            '税率
            PO_UriBd.ZEIRIT = FK14_GetZeirit(g_Kazei, PO_UriBd.KAZEI_CD, PI_UriHd.DEN_YMD)

            ''金額
            FK23Uri.AutoCalc_Kin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                                PO_UriBd.SUR, _
                               PO_UriBd.TANKA, PO_UriBd.TUKISU, _
                               PO_UriBd.NISSU, PI_UriHd.M32_KNG_HSU_FL, PO_UriBd.KIN)

            ''原価
            FK23Uri.AutoCalc_Genka(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                                      PO_UriBd.SUR, _
                                      PO_UriBd.GENTANKA, PO_UriBd.TUKISU, _
                                      PO_UriBd.NISSU, PO_UriBd.GENKA)

            ''税額
            FK22.FK22_AutoCalc_LineZei(PO_UriBd.KIN, _
                                 PI_UriHd.TAX_PROC_FL, _
                                 PI_UriHd.M32_TAX_HSU_FL, _
                                 PO_UriBd.ZEIRIT, _
                                 PO_UriBd.ZEIOFF, _
                                 PO_UriBd.ZEI)

            SetUriBdStruct_Common = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データボディ（一括・引当一括）へ一括用データセット(行伝票区分が「レンタル」)
    '　引数：I PI_dr　：　移し元となる受注データ
    '　　　：I PI_UriHd　：　移し先売上データヘッダ構造体
    '　　　：O PO_UriBd　：　移し先売上データボディ構造体
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriBdStruct_Ikkatu(ByRef PI_dr As DataRow, _
                                    ByRef PI_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PO_UriBd As CLS_D11_Uri.gtypUriBd, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Builds one rental body. It sets the common fields, then the rental period from the
        ' header START_YMD to the order row's HENK_YMD, with its month and day counts. Rate,
        ' amount, cost and tax are then computed again, because the common pass used zero counts.
        ' Finally it attaches the base-charge line read from m_dtJyu; if that line is missing, the
        ' method fails with the message from Select_D07_JYU_BD_SubLine.
        SetUriBdStruct_Ikkatu = RTN_ERR
        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'データ保持構造体の初期化
            PO_UriBd.Initialize()

            ''新規と既存の伝票を区別するフラグに「更新しない」をセット
            If SetUriBdStruct_Common(PI_dr, PI_UriHd, PO_UriBd, PO_ErrMsg) < 0 Then
                GoTo PROC_EXIT
            End If

            PO_UriBd.KIKAN_FROM = PI_UriHd.START_YMD
            PO_UriBd.KIKAN_TO = CStr(PI_dr.Item("HENK_YMD")).Trim
            PO_UriBd.TUKISU = PI_dr.Item("TUKISU")
            PO_UriBd.NISSU = PI_dr.Item("NISSU")

            'Ｈ１４番税額マスタから消費税率を取得
            PO_UriBd.ZEIRIT = FK14_GetZeirit(g_Kazei, PO_UriBd.KAZEI_CD, PI_UriHd.DEN_YMD)

            ''金額
            FK23Uri.AutoCalc_Kin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                               PO_UriBd.SUR, _
                               PO_UriBd.TANKA, PO_UriBd.TUKISU, _
                               PO_UriBd.NISSU, PI_UriHd.M32_KNG_HSU_FL, PO_UriBd.KIN)
            ''原価
            FK23Uri.AutoCalc_Genka(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                                      PO_UriBd.SUR, _
                                      PO_UriBd.GENTANKA, PO_UriBd.TUKISU, _
                                      PO_UriBd.NISSU, PO_UriBd.GENKA)
            ''税額
            FK22.FK22_AutoCalc_LineZei(PO_UriBd.KIN, PI_UriHd.TAX_PROC_FL, _
                                        PI_UriHd.M32_TAX_HSU_FL, PO_UriBd.ZEIRIT, _
                                        PO_UriBd.ZEIOFF, PO_UriBd.ZEI)

            '基本料行のセット Start
            PO_UriBd.KihonLine.Initialize()
            ' RTN_NODATA is not RTN_OK, so a rental body without a base-charge row in the order
            ' aborts the whole slip.
            If Select_D07_JYU_BD_SubLine(PO_UriBd.JDATA_NO, _
                                         PO_UriBd.JMEI_SEQ, _
                                         FKDef.genmGyoSyuFl.KihonLine, _
                                         PO_UriBd.KihonLine, PO_ErrMsg) <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            ' The base-charge line is marked for insert and gets its own rate from its KAZEI_CD.
            ' Its amount uses the parent line's code, class and quantity with the customer's
            ' rounding flag, while its cost is computed with no rounding.
            With PO_UriBd.KihonLine
                .KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                .ZEIRIT = FK14_GetZeirit(g_Kazei, .KAZEI_CD, PI_UriHd.DEN_YMD)

                Call FK22.FK22_AutoCalc_KihonKin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                                      PO_UriBd.SUR, _
                                      .TANKA, PI_UriHd.M32_KNG_HSU_FL, .KIN)

                Call FK22.FK22_AutoCalc_KihonKin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                                          PO_UriBd.SUR, _
                                          .GENTANKA, FKDef.genmKngHsuFl.None, .GENKA)

                Call FK22.FK22_AutoCalc_LineZei(.KIN, PI_UriHd.TAX_PROC_FL, _
                                              PI_UriHd.M32_TAX_HSU_FL, .ZEIRIT, _
                                              .ZEIOFF, .ZEI)
            End With
            '基本料行のセット End

            SetUriBdStruct_Ikkatu = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データボディへ販売用データセット(行伝票区分が「販売」)
    '　引数：I PI_dr　：　移し元となる受注データ
    '　　　：I PI_UriHd　：　移し先売上データヘッダ構造体
    '　　　：O PO_UriBd　：　移し先売上データボディ構造体
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriBdStruct_Hanbai(ByRef PI_dr As DataRow, _
                                    ByRef PI_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PO_UriBd As CLS_D11_Uri.gtypUriBd, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Builds one sales body from the common fields. NISSU is taken from the order row only
        ' when the mapped code is '512' or '522'. Rate, amount, cost and line tax are then
        ' computed again so that the day count is included. TUKISU stays 0 for every sales body.
        SetUriBdStruct_Hanbai = RTN_ERR
        Try
            ''エラーメッセージの初期化
            PO_ErrMsg = ""

            ''データ保持構造体の初期化
            PO_UriBd.Initialize()

            ''新規と既存の伝票を区別するフラグに「更新しない」をセット
            If SetUriBdStruct_Common(PI_dr, PI_UriHd, PO_UriBd, PO_ErrMsg) < 0 Then
                GoTo PROC_EXIT
            End If

            Select Case PO_UriBd.DENKU_CD
                Case "512", "522"
                    PO_UriBd.NISSU = PI_dr.Item("NISSU")
            End Select

            'Ｈ１４番税額マスタから消費税率を取得
            PO_UriBd.ZEIRIT = FK14_GetZeirit(g_Kazei, PO_UriBd.KAZEI_CD, PI_UriHd.DEN_YMD)


            ''金額
            FK23Uri.AutoCalc_Kin(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                               PO_UriBd.SUR, _
                               PO_UriBd.TANKA, PO_UriBd.TUKISU, _
                               PO_UriBd.NISSU, PI_UriHd.M32_KNG_HSU_FL, PO_UriBd.KIN)
            ''原価
            FK23Uri.AutoCalc_Genka(PO_UriBd.DENKU_CD, PO_UriBd.HIN_SYU_BNR, _
                                      PO_UriBd.SUR, _
                                      PO_UriBd.GENTANKA, PO_UriBd.TUKISU, _
                                      PO_UriBd.NISSU, PO_UriBd.GENKA)
            ''税額
            FK22.FK22_AutoCalc_LineZei(PO_UriBd.KIN, PI_UriHd.TAX_PROC_FL, _
                                        PI_UriHd.M32_TAX_HSU_FL, PO_UriBd.ZEIRIT, _
                                        PO_UriBd.ZEIOFF, PO_UriBd.ZEI)

            SetUriBdStruct_Hanbai = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：D07への単品取得関数
    '　引数：　PI_JDataNo：受注データNo
    '　　　:   PI_JMeiSeq:受注明細SEQ
    '　　　:   PI_GyoSyuFl:行種類フラグ
    '　　　:   PO_SubLine:行内容
    '　　　:   PO_ErrMsg:エラーメッセージ
    '　戻値：　RTN_OK     :正常
    '　　　:   RTN_NODATA :対象行なし
    '　　　:   上記以外の負数:異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Private Function Select_D07_JYU_BD_SubLine(ByVal PI_JDataNo As Integer,
                                               ByVal PI_JMeiSeq As Integer,
                                               ByVal PI_GyoSyuFl As FKDef.genmGyoSyuFl,
                                               ByRef PO_SubLine As CLS_D11_Uri.gtypUriBd2,
                                               ByRef PO_ErrMsg As String) As Integer
        ' Reads a sub-line of one order body line from m_dtJyu rather than from the database,
        ' matching JDATA_NO, JMEI_SEQ and the row kind. It copies the tax, price, amount and CNTER
        ' fields of the first match into PO_SubLine and sets ExistLine True. No match returns
        ' RTN_NODATA, with a message only for the base-charge kind.
        Dim strSql As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        Dim drs As DataRow()
        Dim dr As DataRow

        Select_D07_JYU_BD_SubLine = RTN_ERR
        Try
            ' Cleared first so that a no-data return hands back an empty sub-line.
            PO_SubLine.Initialize()

            PO_ErrMsg = ""
            drs = m_dtJyu.Select("JDATA_NO = " & PI_JDataNo & " AND JMEI_SEQ = " & PI_JMeiSeq & " AND GYO_SYU_FL = " & CInt(PI_GyoSyuFl))
            If drs.Length = 0 Then
                If PI_GyoSyuFl = FKDef.genmGyoSyuFl.KihonLine Then
                    PO_ErrMsg = "受注データボディ（基本料）が存在しません。" & _
                                "（受注データNo＝" & PI_JDataNo & "、" & _
                                "受注明細SEQ＝" & PI_JMeiSeq & "）"
                End If
                Select_D07_JYU_BD_SubLine = RTN_NODATA
                GoTo PROC_EXIT
            End If
            dr = drs(0)

            PO_SubLine.ExistLine = True
            PO_SubLine.KAZEI_CD = CStr(dr("KAZEI_CD")).Trim
            PO_SubLine.ZEIRIT = dr("ZEIRIT")
            PO_SubLine.TANKA = dr("TANKA")
            PO_SubLine.KIN = dr("KIN")
            PO_SubLine.ZEIOFF = dr("ZEIOFF")
            PO_SubLine.ZEI = dr("ZEI")
            PO_SubLine.IKKATUZEI = dr("IKKATUZEI")
            PO_SubLine.GENTANKA = dr("GENTANKA")
            PO_SubLine.GENKA = dr("GENKA")
            PO_SubLine.CNTER = dr("CNTER")

            Select_D07_JYU_BD_SubLine = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データヘッドへ更新するデータセットするための関数
    '    ：　①売上データヘッドの更新フラグに「更新」をセット
    '    ：　②売上日は「伝票の合算単位が都度ならば開始日」「合計に依存するならば配達日」で決定
    '    ：　③締日は「都度or請求まとめなし」なら伝票の開始年月日と同じ
    '    ：　　　　　 ただし定期使用＋都度の場合の定期部分の明細の場合、請求書１だとヘッダーの
    '    ：　　　　　 開始年月日に最大納入日が入るので、私は、 ②で生成していた売上日を使う
    '　引数：I PI_dr　：　移し元となる受注データ
    '　　　：O PO_UriHd　：　移し先売上データヘッダ構造体
    '　　　：I PI_UriDenType　：　売上伝票の種類
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '　Local：算出年月日、伝票日付
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriHdStruct(ByRef PI_dr As DataRow, _
                                    ByRef PO_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByVal PI_UriDenType As enmUriDenType,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Fills a new sales header from one order row for the given slip kind. The steps run in a
        ' fixed order because each uses DEN_YMD: it is chosen first, then the closing date, fiscal
        ' period date and monthly closing date are derived from it. A failed fiscal period
        ' calculation ends with RTN_ERR and a message.
        Dim intRtn As Integer

        SetUriHdStruct = RTN_ERR

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'データ保持構造体の初期化
            PO_UriHd.Initialize()

            'Ｍ３２画面で「まとめ書き」情報＝「欄内印字」の場合、税額計算処理時（請求明細書発行時）
            'に、その得意先の「消費税の取扱い区分」を「内税/外税」に読み替える
            PO_UriHd.M32_KNG_HSU_FL = PI_dr.Item("M32_KNG_HSU_FL")
            PO_UriHd.M32_TAX_HSU_FL = PI_dr.Item("M32_TAX_HSU_FL")        '値引処理変数（「内税」or「外税」）

            ''制御中にＢ会社からＡ会社へ切り替わることを考慮し、ヘッダー以外の
            'すべてのレコードの会社コードはヘッダー部から求める。
            'この値は処理中の会社コードをA社とした場合、タイトルバーに表示されている数字と一致する
            PO_UriHd.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim

            '処理年月日を使用して締処理後データ追加の判断をするため、処理年月日
            '（本プロセスでは売上日）は開始年月日にセット
            Select Case PI_UriDenType
                ' Rental slips are always dated by START_YMD. Sales slips follow the system
                ' setting gunySYUKKA_URI_YMD: START_YMD when it is Start, HAIT_YMD otherwise.
                Case enmUriDenType.Rental
                    PO_UriHd.DEN_YMD = CStr(PI_dr.Item("START_YMD")).Trim
                Case enmUriDenType.Hanbai
                    'gunySYUKKA_URI_YMD:システム全体設定で[1:出荷日で指定]を選択しているか
                    If gunySYUKKA_URI_YMD = FKDef.genmSyuURIYMD.Start Then
                        PO_UriHd.DEN_YMD = CStr(PI_dr.Item("START_YMD")).Trim
                    Else
                        PO_UriHd.DEN_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
                    End If
            End Select
            ' START_YMD is stored as read from the row, without the Trim applied to DEN_YMD.
            PO_UriHd.START_YMD = PI_dr.Item("START_YMD")

            'それぞれの計上フラグを基に　画面項目「開始日」を
            '　　　　　　計上なしの場合は空
            '　　　　　　計上ありの場合は開始年月日
            '　　　　　　締処理あり月次計上ありの場合は計上年月日の月末日
            '　　　　　　・・・（計上年月日は開始年月日）
            '　　　　上と同じ結果を売上データヘッドの売上日にセット。

            '画面項目「締切日」に，締切り日の計算を行いその年月日をセット

            Select Case CInt(PI_dr.Item("SIME_YMD_FL"))
                Case 0  'D06_JYU_HD
                    'D06_JYU_HDのSIME_YMD_FLが0の場合は FK01_CalcSimeYmd で 締切日算出
                    intRtn = FK01_CalcSimeYmd(PO_UriHd.DEN_YMD, PI_dr.Item("SIME_TYPE"), _
                                g_SimeYmdChkArgs.SIME_YMD, _
                                g_SimeYmdChkArgs.KET_MD, _
                                PO_UriHd.SIME_YMD)
                    ' 年月日（マスクしない）をDD形式の月日（マスク有）に直し、そ
                    ' の2桁の月日を99と入れ替える
                    PO_UriHd.SIME_YMD = Com06_DDto99(PO_UriHd.SIME_YMD)
                Case Else
                    'FLが0でない場合は、代入する
                    PO_UriHd.SIME_YMD = PI_dr.Item("SIME_YMD_FIRST")
            End Select

            ''締切日初期
            PO_UriHd.SIME_YMD_INIT = PO_UriHd.SIME_YMD

            '決算期のセット（売上日YMDの変換）
            PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi  '既定値（計上済み）
            ' A result of -100 gets the message about dates older than the oldest registered
            ' fiscal period, showing DEN_YMD with slashes. Any other non-OK result gets the
            ' generic failure message.
            intRtn = FK01_CalcKessanYmd(PO_UriHd.DEN_YMD, PO_UriHd.SETL_YMD)
            If intRtn <> RTN_OK Then
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を売上日に設定することはできません。" & vbCrLf & _
                                "「" & ToYMDFormat(PO_UriHd.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & "」を含む決算期の販売年度情報の登録を行って下さい。"

                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。"
                End If
                GoTo PROC_EXIT
            End If

            '月次締年月日
            FK01_CalcMonSimYmd(PO_UriHd.DEN_YMD, PO_UriHd.MON_SIMYMD)

            'この売上データヘッドの基になった受注データヘッドの配達日をセットする
            PO_UriHd.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
            PO_UriHd.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim

            '2004/9/2コメント
            'この関数を「既存があった場合の新規追加」でも使う場合は
            '　①・②の処理を既存時と一緒にしてから呼び出さなければならない。
            PO_UriHd.SEQSK_CD = g_Toksk.SEQSK_CD
            ' The billing destination code comes from the loaded customer g_Toksk, not from the
            ' order row. The other customer, site and address fields are copied trimmed from the
            ' row.
            PO_UriHd.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
            PO_UriHd.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim
            PO_UriHd.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim
            PO_UriHd.GENBA_CD = CStr(PI_dr.Item("GENBA_CD")).Trim
            PO_UriHd.GENBA_NM1 = CStr(PI_dr.Item("GENBA_NM1")).Trim
            PO_UriHd.GENBA_NM2 = CStr(PI_dr.Item("GENBA_NM2")).Trim
            PO_UriHd.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
            PO_UriHd.ADR1 = CStr(PI_dr.Item("ADR1")).Trim
            PO_UriHd.ADR2 = CStr(PI_dr.Item("ADR2")).Trim
            PO_UriHd.TELNO = CStr(PI_dr.Item("TELNO")).Trim
            PO_UriHd.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim

            PO_UriHd.SIME_TYPE = PI_dr.Item("SIME_TYPE")
            PO_UriHd.TAX_PROC_FL = PI_dr.Item("TAX_PROC_FL")
            PO_UriHd.GENKAKE_FL = PI_dr.Item("GENKAKE_FL")
            ' Example: a header with TAX_PROC_FL NoZei and GENKAKE_FL Cash is stored as Kake. That
            ' also makes SetUriBdStruct_Common pick the 51x line codes for it.
            If PO_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.NoZei AndAlso _
                    PO_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                ''非課税伝票は現金も掛扱い
                PO_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            End If

            PO_UriHd.JDATA_NO = PI_dr.Item("JDATA_NO")
            PO_UriHd.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
            PO_UriHd.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim
            PO_UriHd.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
            PO_UriHd.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
            PO_UriHd.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
            PO_UriHd.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim
            PO_UriHd.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
            PO_UriHd.TEKI_NM = CStr(PI_dr.Item("TEKI_NM")).Trim
            ' A new slip starts unchecked, not printed, not transferred, and marked for insert.
            PO_UriHd.CHECK_FL = 0
            PO_UriHd.DEN_FL = 0
            PO_UriHd.TENSO_FL = FKDef.genmTensoFl.Mi
            PO_UriHd.INPMAN = gstrInpMan
            PO_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            SetUriHdStruct = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データヘッド配列に対して一括(ヘッダー行あり)データを作成する
    '　引数：O PO_UriHd　：　売上データ
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriBrStruct_Ikkatu(ByRef PO_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Adds one rental body to PO_UriHd.Bd for each Body row of m_dtJyu whose product kind
        ' class is Rent_Ikkatu or Rent_HigimeIkkatu, in table order. The first body that fails to
        ' build stops the loop and the method returns RTN_ERR; bodies already added stay in the
        ' list.
        SetUriBrStruct_Ikkatu = RTN_ERR
        Try
            PO_ErrMsg = ""

            Dim intI As Integer
            Dim dr As DataRow
            Dim strDenKuBun As String
            Dim intSAI_FL As Integer    '品種分類
            Dim intGyoSyuFL As Integer

            '明細行の品種分類が一括あるいは引当一括、且つ
            '行種類フラグが明細ならば、売上データボディを作成する
            For intI = 0 To m_dtJyu.Rows.Count - 1
                dr = m_dtJyu.Rows(intI)
                strDenKuBun = CStr(dr("DENKU_CD")).Trim
                intSAI_FL = dr("M62_HIN_SYU_BNR")
                intGyoSyuFL = dr("GYO_SYU_FL")

                ' Rows of these classes that are not Body rows, such as base-charge rows, are
                ' skipped here; SetUriBdStruct_Ikkatu reads the base-charge row itself.
                If intSAI_FL = FKDef.genmHinSyuBnr.Rent_Ikkatu OrElse intSAI_FL = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu Then
                    '行種類フラグが明細
                    If intGyoSyuFL = FKDef.genmGyoSyuFl.Body Then
                        Dim wYOKO_BD As CLS_D11_Uri.gtypUriBd

                        wYOKO_BD = New CLS_D11_Uri.gtypUriBd
                        wYOKO_BD.Initialize()
                        If SetUriBdStruct_Ikkatu(dr, PO_UriHd, wYOKO_BD, PO_ErrMsg) < 0 Then
                            GoTo PROC_EXIT
                        End If

                        With PO_UriHd
                            .Bd.Add(wYOKO_BD)
                        End With
                    End If
                End If
            Next

            SetUriBrStruct_Ikkatu = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データヘッド配列に対して売上データを作成する
    '　引数：I PI_UriHd　：　（受注データヘッドをコピーした）売上データ
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriBrStruct_Hanbai(ByRef PO_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Adds one sales body for each Body row whose product kind class is below 111 and is
        ' neither rental class. A row is therefore taken by at most one of the two builders, and
        ' rows with a class of 111 or more go to neither slip.
        SetUriBrStruct_Hanbai = RTN_ERR
        Try
            PO_ErrMsg = ""

            Dim intI As Integer
            Dim dr As DataRow
            Dim strDenKuBun As String
            Dim intSAI_FL As Integer    '品種分類
            Dim intGyoSyuFL As Integer  '行種類フラグ

            '一括・引当一括以外の明細行（行種類フラグが明細）について
            '売上データボディを作成する
            For intI = 0 To m_dtJyu.Rows.Count - 1
                dr = m_dtJyu.Rows(intI)
                strDenKuBun = CStr(dr("DENKU_CD")).Trim
                intSAI_FL = dr("M62_HIN_SYU_BNR")
                intGyoSyuFL = dr("GYO_SYU_FL")

                If intSAI_FL < 111 AndAlso _
                        intSAI_FL <> FKDef.genmHinSyuBnr.Rent_Ikkatu AndAlso _
                        intSAI_FL <> FKDef.genmHinSyuBnr.Rent_HigimeIkkatu AndAlso _
                        intGyoSyuFL = FKDef.genmGyoSyuFl.Body Then
                    Dim wYOKO_BD As CLS_D11_Uri.gtypUriBd
                    wYOKO_BD = New CLS_D11_Uri.gtypUriBd
                    wYOKO_BD.Initialize()

                    If SetUriBdStruct_Hanbai(dr, PO_UriHd, wYOKO_BD, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If

                    With PO_UriHd
                        .Bd.Add(wYOKO_BD)
                    End With
                End If
            Next

            SetUriBrStruct_Hanbai = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：当関数呼び出しによって処理が行われる受注データの
    '　　　　明細すべてに対して明細行出荷済みフラグをセットする
    '　引数：I PI_MntYmd　：　更新処理年月日
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：RTN_OK(0)正常
    '　　　：RTN_ERR(-255)　:上記以外の負数：異常
    '-----------------------------------------------------------------------------------------------
    Private Function Update_JyuSyukkaFl(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Marks every order body line recorded in m_syukkaJMeiSeq as fully shipped, then updates
        ' the shipped flag of the order header. The order number comes from row 0 of m_dtJyu. With
        ' an empty list, only the header update runs; the first failed line update stops the loop.
        Dim intJDataNo As Integer
        Dim intI As Integer
        Dim intRtn As Integer

        Update_JyuSyukkaFl = RTN_ERR
        Try
            PO_ErrMsg = ""

            '受注データNo
            intJDataNo = m_dtJyu.Rows(0)("JDATA_NO")

            '受注明細の出荷済フラグを全出荷にする
            For intI = 0 To m_syukkaJMeiSeq.Count - 1
                ' Each line update carries the All flag and PI_MntYmd; a negative result stops the
                ' loop before the header update.
                intRtn = g_clsUri.Update_D07_JYU_BD(gstrKaiCd, _
                                                    intJDataNo, _
                                                    m_syukkaJMeiSeq(intI), _
                                                    FKDef.genmSyukkaFl.All, _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                If intRtn < 0 Then
                    GoTo PROC_EXIT
                End If
            Next

            '受注データヘッドの出荷済フラグを更新する
            intRtn = g_clsJyu.Update_D06_JYU_HD_SyukkaAllFl(gstrKaiCd, intJDataNo, PI_MntYmd, PO_ErrMsg)            '2010/12/22 出荷済みフラグの追加
            If intRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            Update_JyuSyukkaFl = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷処理で再出荷する際に作成する売上データの更新をする
    '　引数：I PI_JdataNo:受注データNo
    '　　　：N PI_CanCommit　:   コミットするならTrue
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Private Function KousinUriDataToDb(ByVal PI_JdataNo As Integer, _
                                       ByVal PI_CanCommit As Boolean, _
                                       ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Runs the re-ship path when shipping data already exists. It refreshes those shipping
        ' rows, rewrites the linked rental and sales slips, locks and checks the customer record,
        ' and updates its continuation flag. The transaction rules match WriteDataToDb. Unlike
        ' that path, no order header lock and no shipped-flag update happen here.
        Dim strMntYmd As String
        Dim strYmd As String
        Dim blnTrn As Boolean = False   'トランザクション開始フラグ
        Dim intRtn As Integer

        KousinUriDataToDb = RTN_ERR

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            If PI_CanCommit = True Then
                If gcnnMain.BeginTrans() <> RTN_OK Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                blnTrn = True
            End If

            '共通日付取得
            strMntYmd = gcnnMain.GetSvrTime(False)

            '更新の場合残っている出荷データを更新する必要あり
            intRtn = Update_D08_SYUKKA(strMntYmd, PO_ErrMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            '売上データ（一括・引当一括）書き込み
            intRtn = Update_UriData(enmUriDenType.Rental, strMntYmd, PO_ErrMsg, PO_SaiWrnMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            '売上データ書き込み
            intRtn = Update_UriData(enmUriDenType.Hanbai, strMntYmd, PO_ErrMsg, PO_SaiWrnMsg)
            If intRtn < 0 Then
                GoTo PROC_EXIT
            End If

            'ロックをかけてタイムスタンプチェック
            intRtn = g_clsTok.FncLockMyRec(g_Toksk.CD, PO_ErrMsg, g_Toksk.CNTER)
            ' The customer lock comes after all slip writes, so a lock or reconfirm result rolls
            ' them back when this method owns the transaction.
            If intRtn = RTN_NG_LOCK OrElse intRtn = RTN_NG_RECONFIRM Then
                KousinUriDataToDb = intRtn
                GoTo PROC_EXIT
            ElseIf intRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            'M32_TOKSK更新
            strYmd = CStr(m_dtJyu.Rows(0)("START_YMD")).Trim
            intRtn = g_clsTok.Update_M32_TOKSK_SimeKeizokuFl(gstrKaiCd, g_Toksk.SEQSK_CD, strYmd, strMntYmd, PO_ErrMsg)
            If intRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            ''過年度処理は出荷取消で行っているため、ここでは行わない

            If PI_CanCommit = True Then
                gcnnMain.Commit()
                blnTrn = False
            End If

            KousinUriDataToDb = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If PI_CanCommit = True Then
                If blnTrn = True Then
                    gcnnMain.RollBack()
                    blnTrn = False
                End If
            End If
        End Try

PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷処理で作成した出荷データを更新する
    '　引数：I PI_MntYmd　：　更新処理年月日
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '-----------------------------------------------------------------------------------------------
    Private Function Update_D08_SYUKKA(ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Copies current values from the order rows onto each stored shipping record, updates it
        ' in D08, and stores the changed record back in m_KizonSyukkaData_Lst. Quantity and dates
        ' are not copied, only codes, guarantee days, the validity flag and the two prices.
        Dim i As Integer
        Dim UpdSyukkaDta As CLS_D08_Syukka.gtypSyukka
        Dim drs As DataRow()

        Update_D08_SYUKKA = RTN_ERR

        Try
            PO_ErrMsg = ""

            ' Reset to an empty list; the update path adds no sequences to it.
            m_syukkaJMeiSeq = New List(Of Integer)

            '既存の出荷データをすべて処理する
            For i = 0 To m_KizonSyukkaData_Lst.Count - 1
                '更新をかける出荷元データを読み込む
                UpdSyukkaDta = m_KizonSyukkaData_Lst(i)

                ' Records are matched to order rows by JDATA_NO and JMEI_SEQ, and the first match
                ' is used. When no row matches, reading drs(0) throws, and the catch returns
                ' RTN_ERR with the exception text.
                drs = m_dtJyu.Select("JDATA_NO = " & UpdSyukkaDta.JDATA_NO & " AND JMEI_SEQ = " & UpdSyukkaDta.JMEI_SEQ, "")
                '更新をかける出荷データに受注データの値をセットする
                UpdSyukkaDta.GENBA_CD = drs(0).Item("GENBA_CD") '現場コード
                UpdSyukkaDta.HIN_SYU_CD = drs(0).Item("HIN_SYU_CD") '品種コード
                UpdSyukkaDta.SIRSK_CD = drs(0).Item("SIRSK_CD") '仕入先コード
                UpdSyukkaDta.HAIT_KBN = drs(0).Item("HAIT_KBN") '配達区分
                UpdSyukkaDta.HENK_KBN = drs(0).Item("HENK_KBN") '返区
                UpdSyukkaDta.HOSYO_NISSU = drs(0).Item("HOSYO_NISSU") '保証日数
                UpdSyukkaDta.IDLE_VALID_FL = drs(0).Item("IDLE_VALID_FL") '稼働の有効区分
                UpdSyukkaDta.TANKA = drs(0).Item("TANKA") '単価
                UpdSyukkaDta.GENTANKA = drs(0).Item("GENTANKA") '原単価


                '出荷データの更新
                If g_clsSyukka.Update_D08_SYUKKA(UpdSyukkaDta, PI_MntYmd, PO_ErrMsg) < 0 Then
                    GoTo PROC_EXIT
                End If

                m_KizonSyukkaData_Lst(i) = UpdSyukkaDta
            Next i

            Update_D08_SYUKKA = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：既存の出荷データに紐づく売上データを更新する
    '　引数：I PI_UriDenType　：　売上伝票の種類
    '　　　：I PI_MntYmd　：　登録処理年月日
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　　　：O PO_SaiWrnMsg　:再問い合わせのメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：①既存売上データ読込（一括・引当一括）
    '-----------------------------------------------------------------------------------------------
    Private Function Update_UriData(ByVal PI_UriDenType As enmUriDenType,
                                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        ' Rewrites every sales slip whose body refers to one of the existing shipping records of
        ' the given kind. It collects the shipping numbers and finds the distinct slip numbers in
        ' D12. For each slip, it reloads it, rebuilds the header from row 0, refreshes body prices
        ' and amounts from the matching order rows, and recomputes tax and collection amounts. It
        ' then updates the slip and, for rental slips, the warehouse item rows. When no shipping
        ' number or slip matches, it returns RTN_OK without writing.
        Dim dr As DataRow
        Dim strWhere As String = ""
        Dim intRtn As Integer
        Dim UriHdOld As New gtypUriHd
        Dim UriHdOld_Lst As New List(Of gtypUriHd)
        Dim uriHdNew As gtypUriHd
        Dim uriBdNew As gtypUriBd
        Dim drs As DataRow()


        Update_UriData = RTN_ERR
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            'WHERE条件作成開始--------------------------------↓
            '既存の出荷データの出荷データNoを対象の条件にする

            For i As Integer = 0 To m_KizonSyukkaData_Lst.Count - 1
                '一括・引当一括処理の場合
                If PI_UriDenType = enmUriDenType.Rental Then
                    If (m_KizonSyukkaData_Lst(i).M62_HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu OrElse
                        m_KizonSyukkaData_Lst(i).M62_HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu) Then

                        ' Commas are written only between numbers: records 1001 and 1003 give the
                        ' list 1001,1003 for the IN clause below.
                        If strWhere.Length <> 0 Then
                            strWhere &= ","
                        End If
                        strWhere &= m_KizonSyukkaData_Lst(i).SYUKKA_DATA_NO
                    End If
                Else
                    ' The other kind takes every record whose class is below 101, a different
                    ' bound from the 111 used by SetUriBrStruct_Hanbai.
                    If m_KizonSyukkaData_Lst(i).M62_HIN_SYU_BNR < 101 Then

                        If strWhere.Length <> 0 Then
                            strWhere &= ","
                        End If
                        strWhere &= m_KizonSyukkaData_Lst(i).SYUKKA_DATA_NO
                    End If
                End If
            Next

            ' With no shipping number of this kind there is nothing to update, which counts as
            ' success.
            If strWhere.Length = 0 Then
                Update_UriData = RTN_OK
                GoTo PROC_EXIT
            End If

            Dim sb As New System.Text.StringBuilder
            Dim ds As DataSet
            Dim lngCount As Long

            '処理件数を取得する
            sb.Length = 0
            ' DISTINCT turns many body lines into one row per sales slip. Only lines with
            ' HENK_DATA_NO 0 count, and slips are handled in ascending DATA_NO order.
            sb.AppendLine("SELECT DISTINCT ")
            sb.AppendLine(" D12.DATA_NO ")
            sb.AppendLine("FROM D12_URI_BD AS D12 ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" HENK_DATA_NO = 0 AND ")
            sb.AppendLine(" SYUKKA_DATA_NO IN (" & strWhere & ") AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            sb.AppendLine("ORDER BY D12.DATA_NO ")

            ds = New DataSet

            If gcnnMain.ExecuteAdapter(sb.ToString, ds, "") < 0 Then
                PO_ErrMsg = "売上データNoの読み込みに失敗しました"
                GoTo PROC_EXIT
            End If

            lngCount = ds.Tables(0).Rows.Count

            If lngCount = 0 Then
                Update_UriData = RTN_OK
                GoTo PROC_EXIT
            End If

            For index As Integer = 0 To ds.Tables(0).Rows.Count - 1

                '既存のデータをセット
                UriHdOld = New gtypUriHd
                UriHdOld.Initialize()
                ' Each slip is loaded in full by g_clsUri before it is changed; a failed load
                ' replaces the callee's message with a fixed one.
                intRtn = g_clsUri.GetOneDenpyo(ds.Tables(0).Rows(index)("DATA_NO"), UriHdOld, PO_ErrMsg, False)
                If intRtn < 0 Then
                    PO_ErrMsg = "売上伝票の読み込みに失敗しました"
                    GoTo PROC_EXIT
                End If

                Dim uriHdTmp As gtypUriHd
                uriHdTmp = New gtypUriHd
                uriHdTmp.Initialize()
                ' uriHdTmp keeps a clone of the slip as loaded. It supplies DATA_NO, DEN_NO and
                ' the old TENSO_FL to the header rebuild, and is passed again to the tax step.
                uriHdTmp = UriHdOld.Clone
                uriHdNew = UriHdOld

                'ヘッダ作成
                dr = m_dtJyu.Rows(0) 'ヘッダ項目は１レコード目の値をセット
                ' The header is rebuilt from row 0 of m_dtJyu. Fields the rebuild does not set
                ' keep the values loaded from the database, such as KEIZOKU_FL, which the update
                ' call below uses.
                If SetUriHdStruct_Kousin(dr, uriHdNew, uriHdTmp, PI_UriDenType, PO_ErrMsg) < 0 Then
                    GoTo PROC_EXIT
                End If
                UriHdOld = uriHdNew

                'ボディのデータ作成
                For i As Integer = 0 To UriHdOld.Bd.Count - 1
                    ' Only lines numbered below gunyTAX_LAST_LINE_NO are refreshed and marked for
                    ' update; lines at or above it are left as loaded.
                    If UriHdOld.Bd(i).LINE_NO < gunyTAX_LAST_LINE_NO Then

                        uriBdNew = UriHdOld.Bd(i)

                        '明細行データを最新にする
                        drs = m_dtJyu.Select("JMEI_SEQ = " & uriBdNew.JMEI_SEQ & "AND GYO_SYU_FL =" & FKDef.genmGyoSyuFl.Body, "")
                        ' The Body row with the same JMEI_SEQ supplies the current prices and
                        ' codes. The filter does not test JDATA_NO, which is the same on every row
                        ' of m_dtJyu. Quantity, period and day counts are not refreshed.
                        uriBdNew.TANKA = drs(0).Item("TANKA")
                        uriBdNew.GENTANKA = drs(0).Item("GENTANKA")
                        uriBdNew.HAIT_KBN = drs(0).Item("HAIT_KBN")
                        uriBdNew.SIRSK_CD = drs(0).Item("SIRSK_CD")
                        uriBdNew.BIKOU = drs(0).Item("BIKOU")
                        uriBdNew.KAZEI_CD = drs(0).Item("KAZEI_CD")
                        uriBdNew.CHECK_MK = drs(0).Item("CHECK_MK")

                        '基本料行と出荷明細明細行を一緒に更新
                        drs = Nothing
                        drs = m_dtJyu.Select("JMEI_SEQ = " & uriBdNew.JMEI_SEQ & "AND GYO_SYU_FL =" & FKDef.genmGyoSyuFl.KihonLine, "")
                        ' A base-charge row is optional here. When present, its prices are copied,
                        ' its rate is looked up for the kept KAZEI_CD at the header date, and
                        ' amount, cost and tax are recomputed as in SetUriBdStruct_Ikkatu before
                        ' it is marked for update.
                        If drs.Length > 0 Then

                            uriBdNew.KihonLine.TANKA = drs(0).Item("TANKA")
                            uriBdNew.KihonLine.GENTANKA = drs(0).Item("GENTANKA")
                            '税率
                            uriBdNew.KihonLine.ZEIRIT = FK14_GetZeirit(g_Kazei, uriBdNew.KihonLine.KAZEI_CD, UriHdOld.DEN_YMD)

                            '金額
                            FK22.FK22_AutoCalc_KihonKin(uriBdNew.DENKU_CD, uriBdNew.HIN_SYU_BNR, _
                                                                   uriBdNew.SUR, _
                                                                   uriBdNew.KihonLine.TANKA, _
                                                                   UriHdOld.M32_KNG_HSU_FL, uriBdNew.KihonLine.KIN)

                            FK22.FK22_AutoCalc_KihonKin(uriBdNew.DENKU_CD, uriBdNew.HIN_SYU_BNR, _
                                                                   uriBdNew.SUR, _
                                                                   uriBdNew.KihonLine.GENTANKA, _
                                                                   FKDef.genmKngHsuFl.None, uriBdNew.KihonLine.GENKA)

                            ''税額
                            Call FK22.FK22_AutoCalc_LineZei(uriBdNew.KihonLine.KIN, UriHdOld.TAX_PROC_FL, _
                                                            UriHdOld.M32_TAX_HSU_FL, uriBdNew.KihonLine.ZEIRIT, _
                                                            uriBdNew.KihonLine.ZEIOFF, uriBdNew.KihonLine.ZEI)

                            uriBdNew.KihonLine.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                        End If

                        '2012/12/25 締差額対応 Start
                        uriBdNew.ZEIRIT = FK14_GetZeirit(g_Kazei, uriBdNew.KAZEI_CD, UriHdOld.DEN_YMD)
                        '2012/12/25 締差額対応 End

                        '金額
                        FK23Uri.AutoCalc_Kin(uriBdNew.DENKU_CD, uriBdNew.HIN_SYU_BNR, _
                                               uriBdNew.SUR, _
                                               uriBdNew.TANKA, uriBdNew.TUKISU, _
                                               uriBdNew.NISSU, UriHdOld.M32_KNG_HSU_FL, uriBdNew.KIN, _
                                               False)

                        FK23Uri.AutoCalc_Genka(uriBdNew.DENKU_CD, uriBdNew.HIN_SYU_BNR, _
                              uriBdNew.SUR, _
                              uriBdNew.GENTANKA, uriBdNew.TUKISU, _
                              uriBdNew.NISSU, uriBdNew.GENKA, False)

                        ''税額
                        Call FK22.FK22_AutoCalc_LineZei(uriBdNew.KIN, UriHdOld.TAX_PROC_FL, _
                                                        UriHdOld.M32_TAX_HSU_FL, uriBdNew.ZEIRIT, _
                                                        uriBdNew.ZEIOFF, uriBdNew.ZEI)

                        ' The rate, amount, cost and line tax computed just above come from the
                        ' refreshed prices but keep the loaded quantity and counts. The line is
                        ' marked for update only after that.
                        uriBdNew.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                        UriHdOld.Bd(i) = uriBdNew

                    End If
                Next

                ' Unlike the insert path, the tax step receives the loaded snapshot uriHdTmp as
                ' well as the rebuilt slip.
                intRtn = g_clsUri.SetBdList_DenpyoZei(UriHdOld.TAX_PROC_FL, _
                                                g_Toksk.TAX_HSU_FL, _
                                                UriHdOld.GENKAKE_FL, _
                                                False, _
                                                g_TotalByZeirit, UriHdOld, uriHdTmp, PO_ErrMsg)

                If intRtn <> RTN_OK Then
                    GoTo PROC_EXIT
                End If
                ''
                If UriHdOld.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                    ''回収金額セット、まとめて集計、行番号採番
                    If g_clsUri.SetHd_KaisyuKin(g_Toksk.KAISYU_CD_TUDO, UriHdOld, PO_ErrMsg) < 0 Then
                        GoTo PROC_EXIT
                    End If
                End If

                ''売上伝票を更新する
                If g_clsUri.UpdateOneDenpyo(UriHdOld, PI_MntYmd, False, UriHdOld.KEIZOKU_FL, UriHdOld.SIME_YMD, PO_ErrMsg, False, False, True) < 0 Then
                    GoTo PROC_EXIT
                End If

                '一括・引当一括の場合は倉庫品データを更新する
                If PI_UriDenType = enmUriDenType.Rental Then
                    ' Only rental slips update R31, once per body entry. The body's price and
                    ' tax-exclusive amount are copied to the warehouse item row keyed by its
                    ' shipping number and line sequence.
                    For index2 As Integer = 0 To UriHdOld.Bd.Count - 1
                        If Update_R31(UriHdOld.DATA_NO,
                                      UriHdOld.Bd(index2), PI_MntYmd, PO_ErrMsg) < 0 Then
                            GoTo PROC_EXIT
                        End If
                    Next
                End If
            Next

            Update_UriData = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データヘッドへ更新するデータセットする
    '　引数：I PI_dr　：　移し元となる受注データ
    '　　　：I PO_UriHd　：更新後の売上データヘッドの構造体
    '　　　：I PI_UriHd_Old　：元の売上ヘッドの構造体
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '　Local：算出年月日、伝票日付
    '-----------------------------------------------------------------------------------------------
    Private Function SetUriHdStruct_Kousin(ByRef PI_dr As DataRow, _
                                    ByRef PO_UriHd As CLS_D11_Uri.gtypUriHd, _
                                    ByRef PI_UriHd_Old As CLS_D11_Uri.gtypUriHd, _
                                    ByVal PI_UriDenType As enmUriDenType,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Fills an existing sales header, already loaded into PO_UriHd, from one order row,
        ' keeping DATA_NO and DEN_NO from PI_UriHd_Old. It uses the same date and closing rules as
        ' SetUriHdStruct but does not call Initialize, so fields it leaves alone keep their loaded
        ' values. The header is marked for update.
        Dim intRtn As Integer

        SetUriHdStruct_Kousin = RTN_ERR

        Try
            PO_ErrMsg = ""

            'Ｍ３２画面で「まとめ書き」情報＝「欄内印字」の場合、税額計算処理時（請求明細書発行時）
            PO_UriHd.M32_KNG_HSU_FL = PI_dr.Item("M32_KNG_HSU_FL")
            PO_UriHd.M32_TAX_HSU_FL = PI_dr.Item("M32_TAX_HSU_FL")        '値引処理変数（「内税」or「外税」）

            'この値は処理中の会社コードをA社とした場合、タイトルバーに表示されている数字と一致する
            PO_UriHd.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim

            'データNO（更新時のみ使用）
            PO_UriHd.DATA_NO = PI_UriHd_Old.DATA_NO

            ' Because the date rules match the insert path, a re-ship moves the slip's dates
            ' whenever START_YMD, HAIT_YMD or the system setting has changed since the slip was
            ' made.
            Select Case PI_UriDenType
                Case enmUriDenType.Rental
                    PO_UriHd.DEN_YMD = CStr(PI_dr.Item("START_YMD")).Trim
                Case enmUriDenType.Hanbai
                    'gunySYUKKA_URI_YMD:システム全体設定で[1:出荷日で指定]を選択しているか
                    If gunySYUKKA_URI_YMD = FKDef.genmSyuURIYMD.Start Then
                        PO_UriHd.DEN_YMD = CStr(PI_dr.Item("START_YMD")).Trim
                    Else
                        PO_UriHd.DEN_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
                    End If
            End Select
            PO_UriHd.START_YMD = PI_dr.Item("START_YMD")

            '締切日
            Select Case CInt(PI_dr.Item("SIME_YMD_FL"))

                Case 0  'D06_JYU_HD
                    'D06_JYU_HDのSIME_YMD_FLが0の場合は FK01_CalcSimeYmd で 締切日算出
                    intRtn = FK01_CalcSimeYmd(PO_UriHd.DEN_YMD, PI_dr.Item("SIME_TYPE"), _
                                g_SimeYmdChkArgs.SIME_YMD, _
                                g_SimeYmdChkArgs.KET_MD, _
                                PO_UriHd.SIME_YMD)
                    ' 年月日（マスクしない）をDD形式の月日（マスク有）に直し、そ
                    ' の2桁の月日を99と入れ替える
                    PO_UriHd.SIME_YMD = Com06_DDto99(PO_UriHd.SIME_YMD)
                Case Else
                    'FLが0でない場合は、代入する
                    PO_UriHd.SIME_YMD = PI_dr.Item("SIME_YMD_FIRST")
            End Select

            ''締切日初期
            PO_UriHd.SIME_YMD_INIT = PO_UriHd.SIME_YMD

            '決算期のセット（売上日YMDの変換）
            PO_UriHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi  '既定値（計上済み）
            intRtn = FK01_CalcKessanYmd(PO_UriHd.DEN_YMD, PO_UriHd.SETL_YMD)
            If intRtn <> RTN_OK Then
                If intRtn = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を売上日に設定することはできません。" & vbCrLf & _
                                "「" & ToYMDFormat(PO_UriHd.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & "」を含む決算期の販売年度情報の登録を行って下さい。"

                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。"
                End If
                GoTo PROC_EXIT
            End If

            '月次締年月日
            FK01_CalcMonSimYmd(PO_UriHd.DEN_YMD, PO_UriHd.MON_SIMYMD)

            PO_UriHd.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
            PO_UriHd.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim

            '伝票NO(更新時のみ使用)
            PO_UriHd.DEN_NO = PI_UriHd_Old.DEN_NO

            '2004/9/2コメント
            'この関数を「既存があった場合の新規追加」でも使う場合は
            '　①・②の処理を既存時と一緒にしてから呼び出さなければならない。
            PO_UriHd.SEQSK_CD = g_Toksk.SEQSK_CD
            PO_UriHd.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
            PO_UriHd.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim
            PO_UriHd.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim
            PO_UriHd.GENBA_CD = CStr(PI_dr.Item("GENBA_CD")).Trim
            PO_UriHd.GENBA_NM1 = CStr(PI_dr.Item("GENBA_NM1")).Trim
            PO_UriHd.GENBA_NM2 = CStr(PI_dr.Item("GENBA_NM2")).Trim
            PO_UriHd.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
            PO_UriHd.ADR1 = CStr(PI_dr.Item("ADR1")).Trim
            PO_UriHd.ADR2 = CStr(PI_dr.Item("ADR2")).Trim
            PO_UriHd.TELNO = CStr(PI_dr.Item("TELNO")).Trim
            PO_UriHd.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim
            PO_UriHd.SIME_TYPE = PI_dr.Item("SIME_TYPE")
            PO_UriHd.TAX_PROC_FL = PI_dr.Item("TAX_PROC_FL")
            PO_UriHd.GENKAKE_FL = PI_dr.Item("GENKAKE_FL")
            If PO_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.NoZei AndAlso _
                    PO_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                ''非課税伝票は現金も掛扱い
                PO_UriHd.GENKAKE_FL = FKDef.genmGenKakeFl.Kake
            End If

            PO_UriHd.JDATA_NO = PI_dr.Item("JDATA_NO")
            PO_UriHd.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
            PO_UriHd.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim
            PO_UriHd.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
            PO_UriHd.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
            PO_UriHd.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
            PO_UriHd.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim
            PO_UriHd.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
            PO_UriHd.TEKI_NM = CStr(PI_dr.Item("TEKI_NM")).Trim
            PO_UriHd.CHECK_FL = 0
            PO_UriHd.DEN_FL = 0
            If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                PI_UriHd_Old.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                '[赤黒転記機能  = あり]かつ[元の転送フラグが「転送済み」]ならば「変更赤黒済み」

                PO_UriHd.TENSO_FL = FKDef.genmTensoFl.Henko '「変更赤黒済み」
            Else
                ' それ以外は元の転送フラグをそのままセット
                PO_UriHd.TENSO_FL = PI_UriHd_Old.TENSO_FL
            End If
            PO_UriHd.INPMAN = gstrInpMan
            PO_UriHd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

            SetUriHdStruct_Kousin = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：売上データボディの単価、税抜額を倉庫品データへ反映する
    '　引数：I PI_DataNo　：　売上データNo
    '　　　：I PI_BdStruct　：　売上データボディ
    '　　　：I PI_MntYmd　:更新処理年月日
    '　　　：O PO_ErrMsg　:エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：
    '-----------------------------------------------------------------------------------------------
    Public Function Update_R31(ByRef PI_DataNo As Integer, ByRef PI_BdStruct As CLS_D11_Uri.gtypUriBd, _
                             ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' Copies a sales body's TANKA and ZEIOFF into the warehouse item row R31 whose DATA_NO is
        ' the body's SYUKKA_DATA_NO and whose MEI_SEQ is its JMEI_SEQ. It also stamps the
        ' maintenance fields and raises CNTER by one. PI_DataNo is used only in the messages. The
        ' affected-row count is not examined, so an update that matches no row still returns
        ' RTN_OK.
        Dim enErr As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder
        Dim lngCount As Integer

        Update_R31 = RTN_ERR
        Try
            PO_ErrMsg = ""

            'データの更新処理
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE R31_SOUKO_HIN SET ")
            strSQL.AppendLine(" TANKA_ZEIOFF = " & PI_BdStruct.TANKA & ", ")
            strSQL.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            strSQL.AppendLine(" MNT_PG_ID = 'D06', ")
            strSQL.AppendLine(" MNT_PC_NM = N'" & Replace(gstrTanmatuName, "'", "''") & "', ")
            strSQL.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")
            strSQL.AppendLine(" INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_NO = " & PI_BdStruct.SYUKKA_DATA_NO & " AND ")
            strSQL.AppendLine(" MEI_SEQ = " & PI_BdStruct.JMEI_SEQ & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            enErr = gcnnMain.RunSql(strSQL.ToString, lngCount)
            ' A lock error and any other failure get separate messages naming the sales data
            ' number, the body's MEI_SEQ and the Body row kind.
            If enErr = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                            "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "]　行種類フラグ[" & FKDef.genmGyoSyuFl.Body & "])"
                GoTo PROC_EXIT
            ElseIf enErr <> Com01Def.Com01Err.OK Then
                PO_ErrMsg = "売上データボディの更新に失敗しました。" & vbCrLf & _
                            "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "]　行種類フラグ[" & FKDef.genmGyoSyuFl.Body & "])"
                GoTo PROC_EXIT
            End If

            Update_R31 = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：再出荷・更新の場合に発生する出荷データ削除におけるメッセージを作成する
    '　引数：I PI_DeleteUriDenLst　：　削除する出荷データに該当する売上データNoの情報
    '　　　：O PO_AraiWrnMsg　：　警告メッセージ
    '　　　：O PO_AraiErrMsg　：　（事業所違いの）エラーメッセージ
    '　　　：O PO_KakuteiFl　：　確定フラグ（本関数ではなく引数としてセット）
    '　　　：O PO_ErrMsg　:　処理エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：再出荷・更新に伴う削除が発生する場合には再出荷・更新処理を行っている受注データの
    '　　　　受注伝票に紐づく既存の出荷データを削除しなければならない可能性（請求で使っていた場合など）が出る
    '　　　　既存の出荷データに紐づくすべての売上データNo情報を渡すので、その中にエラーメッセージに
    '　　　　該当する状況が発生しているものがあるか判定して、メッセージを作成して下さい。
    '　　　　売上データの再計上が含まれるため、赤黒フラグの入力制御を行うために確定フラグをセット
    '　　　　しています。
    '-----------------------------------------------------------------------------------------------
    Public Function MakeWrnErrMsg_for_Arai(ByRef PI_DeleteUriDenLst As List(Of gtypUriHd), _
                                     ByRef PO_AraiWrnMsg As String, ByRef PO_AraiErrMsg As String, _
                                     ByRef PO_KakuteiFl As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Builds the error and warning texts shown before a re-ship rewrites slips, working from
        ' the list of affected sales headers. Nothing is checked when PO_KakuteiFl comes in True;
        ' this method reads it but never changes it. Three checks run in order: a department
        ' mismatch error, a closed-billing warning, and a transferred-slip warning. Warnings are
        ' joined with blank lines.
        Dim i As Integer


        MakeWrnErrMsg_for_Arai = RTN_ERR

        Try
            PO_ErrMsg = ""
            PO_AraiWrnMsg = ""
            PO_AraiErrMsg = ""

            If PO_KakuteiFl = False Then
                ' Users with the OtherJigyoOK role skip the department check. Otherwise the first
                ' slip whose non-blank JIGYOU_CD differs from the non-blank login department sets
                ' the error and ends the loop. A blank on either side never counts as a mismatch.
                If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                    For i = 0 To PI_DeleteUriDenLst.Count - 1
                        If gstrInpJigyou.Trim <> "" AndAlso _
                                PI_DeleteUriDenLst(i).JIGYOU_CD.Trim <> "" AndAlso _
                                gstrInpJigyou.Trim <> PI_DeleteUriDenLst(i).JIGYOU_CD.Trim Then
                            'ログインカテゴリが担当者別事業所でログイン担当者の事業所と出荷削除する売上伝票の事業所が
                            '異なる場合は処理をしない（但し「事業所の区分を別にする担当者でも可」の場合は処理する）
                            PO_AraiErrMsg = "この受注伝票に紐づく売上伝票の中に、ログイン担当者とは別の事業所の伝票があるため、受注伝票の再出荷・更新できません。"
                            Exit For
                        End If
                    Next
                End If

                ' Only per-slip-closing (Tudo) slips whose closing date is on or before the
                ' customer's last billing closing date count, and the earliest such date is kept.
                ' Dates are compared as strings after Com06_99toDD. For example, with dates A
                ' before B, both not after C, the warning asks to rerun closing for A through C;
                ' if the earliest equals C, it names C alone.
                If g_Toksk.SEIQ_SIM_YMD.Trim <> "" Then
                    '処理範囲 ≦ 請求で使用する締め処理最終日　ならば警告
                    Dim strSimeYmd As String = ""
                    Dim strSEIQ_SIM As String = Com06_99toDD(g_Toksk.SEIQ_SIM_YMD)
                    Dim strSEIQ_SIM2 As String = ToYMDFormat(strSEIQ_SIM, FORMAT_DATE_TYPE.SLASH_YMD)
                    For i = 0 To PI_DeleteUriDenLst.Count - 1
                        Dim strSIME_YMD As String = Com06_99toDD(PI_DeleteUriDenLst(i).SIME_YMD)
                        If PI_DeleteUriDenLst(i).SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso _
                                strSIME_YMD <= strSEIQ_SIM Then
                            '都度請求の、請求締切日が請求で使用する最終締め処理年月日を越えていない場合
                            If strSimeYmd = "" OrElse strSimeYmd > strSIME_YMD Then
                                strSimeYmd = strSIME_YMD
                            End If
                        End If
                    Next

                    If strSimeYmd <> "" Then
                        '警告表示
                        If PO_AraiWrnMsg <> "" Then
                            PO_AraiWrnMsg &= vbCrLf & vbCrLf
                        End If
                        PO_AraiWrnMsg &= strSEIQ_SIM2 & "の請求締切済みです。締切済みの売上データを変更しようとしています。" & vbCrLf & _
                                        "（[はい]を押下した場合は、再度"
                        If strSimeYmd = strSEIQ_SIM Then
                            PO_AraiWrnMsg &= strSEIQ_SIM2
                        Else
                            PO_AraiWrnMsg &= ToYMDFormat(strSimeYmd, FORMAT_DATE_TYPE.SLASH_YMD) & _
                                            "～" & strSEIQ_SIM2 & "の各締日"
                        End If
                        PO_AraiWrnMsg &= "の請求締切処理"
                        ' The invoice printing hint is added only when the customer's print flag
                        ' is not None.
                        If g_Toksk.SEK_PRN_FL <> FKDef.genmSekPrnFl.None Then
                            PO_AraiWrnMsg &= "および請求書発行"
                        End If
                        PO_AraiWrnMsg &= "を行って下さい。）"

                    End If
                End If

                ' A single transferred slip is enough, and Exit For keeps the warning from being
                ' added more than once. Its second line depends on whether red/black transfer is
                ' enabled.
                For i = 0 To PI_DeleteUriDenLst.Count - 1
                    Select Case PI_DeleteUriDenLst(i).TENSO_FL
                        Case FKDef.genmTensoFl.Sumi
                            If PO_AraiWrnMsg <> "" Then
                                PO_AraiWrnMsg &= vbCrLf & vbCrLf
                            End If
                            PO_AraiWrnMsg &= "転記済みの売上データを変更しようとしています。" & vbCrLf
                            If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                                PO_AraiWrnMsg &= "（[はい]を押下した場合は削除前赤伝を発行します。）"
                            Else
                                PO_AraiWrnMsg &= "（[はい]を押下した場合は会計データの変更して下さい。）"
                            End If
                            Exit For
                    End Select
                Next
            End If

            MakeWrnErrMsg_for_Arai = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:
        Exit Function
    End Function

    '-----------------------------------------------------------------------------------------------
    '　機能：出荷取消を行うときに発生する売上データ削除又は会計データ削除に絡むメッセージを作成する
    '　引数：I PI_DeleteUriDenLst　：　削除する出荷データに該当する売上データNoの情報
    '　　　：O PO_SyukkaTorikesiWrnMsg　：　警告メッセージ
    '　　　：O PO_SyukkaTorikesiErrMsg　：　エラーメッセージ
    '　　　：O PO_KakuteiFl　：　確定フラグ（本関数ではなく引数としてセット）
    '　　　：O PO_ErrMsg　:　処理エラーメッセージ
    '　戻値：0以上：正常、上記以外の負数：異常
    '　備考：出荷取消に伴う削除が発生する場合には出荷取消を行っている受注データの
    '　　　　受注伝票に紐づく既存の出荷データを削除しなければならない可能性（請求で使っていた場合など）が出る
    '　　　　既存の出荷データに紐づくすべての売上データNo情報を渡すので、その中にエラーメッセージに
    '　　　　該当する状況が発生しているものがあるか判定して、メッセージを作成して下さい。
    '　　　　売上データの再計上が含まれるため、赤黒フラグの入力制御を行うために確定フラグをセット
    '　　　　しています。
    '-----------------------------------------------------------------------------------------------
    Public Function MakeWrnErrMsg_for_SyukkaTorikesi(ByRef PI_DeleteUriDenLst As List(Of gtypUriHd), _
                                     ByRef PO_SyukkaTorikesiWrnMsg As String, ByRef PO_SyukkaTorikesiErrMsg As String, _
                                     ByRef PO_KakuteiFl As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Builds the error and warning texts shown before shipping cancellation deletes slips. It
        ' first checks the billing confirmation date: any Tudo slip with a closing date on or
        ' before it gives an error and sets PO_KakuteiFl to True. That flag then skips the
        ' department, closing and transfer checks, which otherwise follow the same rules as
        ' MakeWrnErrMsg_for_Arai.
        Dim i As Integer


        MakeWrnErrMsg_for_SyukkaTorikesi = RTN_ERR

        Try
            PO_ErrMsg = ""
            PO_SyukkaTorikesiWrnMsg = ""
            PO_SyukkaTorikesiErrMsg = ""

            '請求確定済みの出荷取消はできない
            If g_Toksk.SEIQ_KAKUTEI_YMD.Trim <> "" Then
                '処理範囲 ≦ 請求確定済み最終日　ならばエラー
                Dim strSimeYmd As String = ""
                ' Same earliest-date search as the closing check below, but against
                ' SEIQ_KAKUTEI_YMD. The found date only decides whether the error is shown; the
                ' text names the confirmation date.
                Dim strSEIQ_KAKU As String = Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD)
                Dim strSEIQ_KAKU2 As String = ToYMDFormat(strSEIQ_KAKU, FORMAT_DATE_TYPE.SLASH_YMD)
                For i = 0 To PI_DeleteUriDenLst.Count - 1
                    Dim strSIME_YMD As String = Com06_99toDD(PI_DeleteUriDenLst(i).SIME_YMD)
                    If PI_DeleteUriDenLst(i).SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso _
                            strSIME_YMD <= strSEIQ_KAKU Then
                        '都度請求の、請求締切日が請求確定済み最終締め処理年月日を越えていない場合
                        If strSimeYmd = "" OrElse strSimeYmd > strSIME_YMD Then
                            strSimeYmd = strSIME_YMD
                        End If
                    End If
                Next

                ' The error is added once, however many slips qualify.
                If strSimeYmd <> "" Then
                    If PO_SyukkaTorikesiErrMsg <> "" Then
                        PO_SyukkaTorikesiErrMsg &= vbCrLf & vbCrLf
                    End If
                    PO_SyukkaTorikesiErrMsg &= strSEIQ_KAKU2 & "の請求確定済みのため、出荷取消はできません。"
                    PO_KakuteiFl = True
                End If

            End If

            If PO_KakuteiFl = False Then
                If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                    ' PO_SyukkaTorikesiErrMsg is still empty whenever this branch runs, since a
                    ' confirmation error also sets PO_KakuteiFl True. Assigning the department
                    ' error with = therefore loses nothing.
                    For i = 0 To PI_DeleteUriDenLst.Count - 1
                        If gstrInpJigyou.Trim <> "" AndAlso _
                                PI_DeleteUriDenLst(i).JIGYOU_CD.Trim <> "" AndAlso _
                                gstrInpJigyou.Trim <> PI_DeleteUriDenLst(i).JIGYOU_CD.Trim Then
                            'ログインカテゴリが担当者別事業所でログイン担当者の事業所と出荷削除する売上伝票の事業所が
                            '異なる場合は処理をしない（但し「事業所の区分を別にする担当者でも可」の場合は処理する）
                            PO_SyukkaTorikesiErrMsg = "この受注伝票に紐づく売上伝票の中に、ログイン担当者とは別の事業所の伝票があるため、出荷取消できません。"
                            Exit For
                        End If
                    Next
                End If

                If g_Toksk.SEIQ_SIM_YMD.Trim <> "" Then
                    '処理範囲 ≦ 請求で使用する締め処理最終日　ならば警告
                    Dim strSimeYmd As String = ""
                    Dim strSEIQ_SIM As String = Com06_99toDD(g_Toksk.SEIQ_SIM_YMD)
                    Dim strSEIQ_SIM2 As String = ToYMDFormat(strSEIQ_SIM, FORMAT_DATE_TYPE.SLASH_YMD)
                    For i = 0 To PI_DeleteUriDenLst.Count - 1
                        Dim strSIME_YMD As String = Com06_99toDD(PI_DeleteUriDenLst(i).SIME_YMD)
                        If PI_DeleteUriDenLst(i).SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso _
                                strSIME_YMD <= strSEIQ_SIM Then
                            '都度請求の、請求締切日が請求で使用する最終締め処理年月日を越えていない場合
                            If strSimeYmd = "" OrElse strSimeYmd > strSIME_YMD Then
                                strSimeYmd = strSIME_YMD
                            End If
                        End If
                    Next

                    If strSimeYmd <> "" Then
                        '警告表示
                        If PO_SyukkaTorikesiWrnMsg <> "" Then
                            PO_SyukkaTorikesiWrnMsg &= vbCrLf & vbCrLf
                        End If
                        PO_SyukkaTorikesiWrnMsg &= strSEIQ_SIM2 & "の請求締切済みです。" & vbCrLf & _
                                        "（[はい]を押下した場合は、再度"
                        If strSimeYmd = strSEIQ_SIM Then
                            PO_SyukkaTorikesiWrnMsg &= strSEIQ_SIM2
                        Else
                            PO_SyukkaTorikesiWrnMsg &= ToYMDFormat(strSimeYmd, FORMAT_DATE_TYPE.SLASH_YMD) & _
                                            "～" & strSEIQ_SIM2 & "の各締日"
                        End If
                        PO_SyukkaTorikesiWrnMsg &= "の請求締切処理"
                        If g_Toksk.SEK_PRN_FL <> FKDef.genmSekPrnFl.None Then
                            PO_SyukkaTorikesiWrnMsg &= "および請求書発行"
                        End If
                        PO_SyukkaTorikesiWrnMsg &= "を行って下さい。）"

                    End If
                End If

                For i = 0 To PI_DeleteUriDenLst.Count - 1
                    Select Case PI_DeleteUriDenLst(i).TENSO_FL
                        Case FKDef.genmTensoFl.Sumi
                            If PO_SyukkaTorikesiWrnMsg <> "" Then
                                PO_SyukkaTorikesiWrnMsg &= vbCrLf & vbCrLf
                            End If
                            ' Same transferred-slip rule as the re-ship builder, but the wording
                            ' speaks of deleting the data rather than changing it.
                            PO_SyukkaTorikesiWrnMsg &= "転記済みの売上データを削除しようとしています。" & vbCrLf
                            If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                                PO_SyukkaTorikesiWrnMsg &= "（[はい]を押下した場合は削除前赤伝を発行します。）"
                            Else
                                PO_SyukkaTorikesiWrnMsg &= "（[はい]を押下した場合は会計データの削除もして下さい。）"
                            End If
                            Exit For
                    End Select
                Next
            End If

            MakeWrnErrMsg_for_SyukkaTorikesi = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:
        Exit Function
    End Function

#End Region

    '----- ここまで -----
End Module
