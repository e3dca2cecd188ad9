' Builds purchase slips for one closing period from outstanding rentals and per-unit sales of the
' suppliers picked in a work table, replacing the slips an earlier run made for the same closing
' date. MakeSir_FromUri is the only public entry besides the date helper. It loads tax classes,
' derives the previous closing date, reads suppliers and staff, deletes the old slips, then runs
' the rental path and the sales path. Each path reads rows into one shared DataSet, groups them
' into headers by supplier, customer, site and staff, adds lines with amounts and tax, and inserts
' every header.
Option Strict On

Imports System.Text
Imports System.Runtime.CompilerServices

''' <summary>
''' Every procedure reads the module-level fields below. They hold the state of one run and are
''' reassigned at the start of MakeSir_FromUri, so two runs must not overlap.
''' </summary>
Module PurchaseSlipBuilder
    ''' <summary>
    ''' Current closing date as passed to MakeSir_FromUri. It bounds every date filter, is the slip
    ''' date of each header, and is the SIME_YMD_AUTO stamp that lets a later run find and delete
    ''' these slips.
    ''' </summary>
    Private m_KonSimeYmd As String
    '前回請求締日
    Private m_PreSimeYmd As String
    '前回請求締日＋1日
    Private m_PreSimeYmd_NextDay As String
    '課税区分マスタデータ
    Private m_KazeiAll() As MDL_FK14.gtypFK14Kazei
    '現金客税処理なし時uridef作成時用
    Private m_SirskCd_CSV As String = ""
    ''' <summary>
    ''' Item-category code of the item found under FK01.gunyZEI_CD. It is handed to
    ''' SetBdDenpyoZei_SyokeihiNasi for each finished header. It is only overwritten when that
    ''' lookup returns RTN_OK.
    ''' </summary>
    Private m_sHinSyuCd_Zei As String = ""

    '----------------------------------------------------------------------------
    '　機能：仕入データ構造体作成
    '　引数：PI_KonSimeYmd  - (INP)当月請求締日
    '　　　：PI_MntYmd      - (INP)削除時の対象年月
    '　　　：PO_ErrMsg      - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Public Function MakeSir_FromUri(ByVal PI_KonSimeYmd As String, ByVal PI_MntYmd As String, _
                                     ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer

        ' Starts at RTN_ERR and becomes RTN_OK only when the Try block runs to its end, so every
        ' GoTo PROC_EXIT and every caught exception return the error code.
        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim sql As New System.Text.StringBuilder

        Dim ds_UriDef As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ds_UriDef = New DataSet

            '締対象年月(前回請求締日算出に必要)
            m_KonSimeYmd = PI_KonSimeYmd

            '-- 課税区分の情報取得
            lngRtn = MDL_FK14.FK14_SetKazeiInfo(m_KazeiAll, PO_ErrMsg)
            ' Any result other than RTN_OK stops the run. Only the no-item code gets its own
            ' message; other codes keep whatever FK14_SetKazeiInfo wrote into PO_ErrMsg.
            If lngRtn <> RTN_OK Then
                If lngRtn = MDL_FK14.RTN_CODE_NO_Item Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & "（課税区分マスタのデータが空です。）"
                    GoTo PROC_EXIT

                Else
                    GoTo PROC_EXIT

                End If
            End If

            '-- 前回請求締日の算出
            lngRtn = Calc_PreSimeYmd_Sirsk(m_PreSimeYmd, PO_ErrMsg)
            ' The helper's own message is kept and prefixed. m_KonSimeYmd must already be set
            ' here, because Calc_PreSimeYmd_Sirsk reads it.
            If lngRtn <> RTN_OK Then
                PO_ErrMsg = "前回請求締日の算出に失敗しました。" + vbCrLf + vbCrLf + PO_ErrMsg
                GoTo PROC_EXIT
            End If
            ' The day after the previous close, in invariant yyyyMMdd. Rental lines use it as the
            ' earliest period start. The invariant format keeps string comparisons with stored
            ' yyyyMMdd values independent of machine culture.
            Dim DtPre As Date = Com06_ToDate(m_PreSimeYmd, False)
            m_PreSimeYmd_NextDay = DtPre.AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            '-- 仕入処理対象の取引先データ取得
            lngRtn = Read_WLS10_SIHA_SIME_2(ds_UriDef, PO_ErrMsg)
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT
            End If
            '現金客税処理なし時uridef作成時用
            m_SirskCd_CSV = ""
            ' Joins the target supplier codes into a quoted, comma-separated list: codes A1 and B2
            ' give 'A1' , 'B2'. The delete query and both read queries filter on it with IN, so it
            ' must exist before Delete_SirData runs.
            For i As Integer = 0 To ds_UriDef.Tables("TaisyoSirsk").Rows.Count - 1
                Dim dr As DataRow = ds_UriDef.Tables("TaisyoSirsk").Rows(i)
                If m_SirskCd_CSV <> "" Then
                    m_SirskCd_CSV = m_SirskCd_CSV & " , "
                End If
                m_SirskCd_CSV = m_SirskCd_CSV & "'" + CType(dr("SIRSK_CD"), String).Trim & "'"
            Next
            'FK01.gunyZEI_CD で検索する HIN_CD　5：軽減税率対象品　４:消費税.  1;課税　2：非課税
            Dim sql2 As String = FK01.gunyZEI_CD
            Dim blnFlag As Boolean = False
            Dim szCnd As FK02.gtypSearchCondHin
            szCnd = New FK02.gtypSearchCondHin
            ' Searches for the item registered under FK01.gunyZEI_CD across all usage states. The
            ' search fills FK02.gusrFK02_Hin, and its category is read from there on success.
            lngRtn = FK02.FK02_Search_Hin(sql2, blnFlag, szCnd, FK02.FK02Siyokbn.SiyoAll)

            ' A positive, non-OK result continues with m_sHinSyuCd_Zei left as it was. Only a
            ' negative result aborts.
            If lngRtn = RTN_OK Then
                m_sHinSyuCd_Zei = FK02.gusrFK02_Hin.HIN_SYU_CD

            ElseIf lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            '-- 既存貸し出し分の削除
            lngRtn = Delete_SirData(PI_MntYmd, ds_UriDef, PO_ErrMsg)
            ' Deletion comes before both insert paths, so the slips found for this closing date
            ' and supplier list are removed before the new rental and sales slips for the same
            ' date are inserted.
            If lngRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            '-- レンタル分
            lngRtn = Insert_UriRental(PI_MntYmd, ds_UriDef, PO_SaiWrnMsg, PO_ErrMsg)
            ' The rental path runs before the sales path, and both share ds_UriDef and
            ' PO_SaiWrnMsg. A rental failure means the sales path never runs.
            If lngRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If

            '-- 単価売り上げ分
            lngRtn = Insert_UriHanbai(PI_MntYmd, ds_UriDef, PO_SaiWrnMsg, PO_ErrMsg)
            ' Insert_UriHanbai adds the UriHanbai table to the same DataSet and relies on
            ' TaisyoSirsk and Tanto, which are still loaded from the earlier read.
            If lngRtn <> RTN_OK Then
                GoTo PROC_EXIT
            End If


            lngFncRtn = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a new stack trace is the method now running, so the message carries the
            ' exception text plus this method's type and name. Each Catch block in the module
            ' builds PO_ErrMsg the same way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            ' The GoTo exits also leave the Try, so this Finally runs on every path. ds_UriDef is
            ' disposed whether the run succeeds, fails or throws.
            If ds_UriDef IsNot Nothing Then
                ds_UriDef.Dispose()
                ds_UriDef = Nothing
            End If
        End Try

' Reached by the GoTo jumps after Finally has run. Returns RTN_OK only when all steps succeeded.
PROC_EXIT:

        Return lngFncRtn

    End Function


    '----------------------------------------------------------------------------
    '　機能：既存貸し出し分の削除
    '　引数：PI_MntYmd - (INP)対象年月
    '　　　：PO_ds     - (OUT)dataset
    '　　　：PO_ErrMsg - (OUT)戻りメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function Delete_SirData(ByVal PI_MntYmd As String, ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim strDatano As String
        Dim sirhd As New CLS_D31_Sir.gtypSirHd
        Dim sql As New System.Text.StringBuilder
        Dim list_sirhd As New List(Of CLS_D31_Sir.gtypSirHd)

        Try
            PO_ErrMsg = ""

            '-- 仕入データを取得
            lngRtn = Read_D31_SIR_HD(PO_ds, PO_ErrMsg)
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            ' No earlier slips exist for this closing date, so the method succeeds without
            ' touching m_clsSir.
            If PO_ds.Tables("Sir").Rows.Count = 0 Then
                lngFncRtn = RTN_OK
                GoTo PROC_EXIT

            End If

            'データNoでカンマをつなげる
            strDatano = ""
            ' Joins the numeric DATA_NO values without quotes, for example 12,15,40. The slip
            ' class receives them as its search condition.
            For inti As Integer = 0 To PO_ds.Tables("Sir").Rows.Count - 1
                If inti <> 0 Then
                    strDatano = strDatano & ","
                End If
                strDatano = strDatano & CType(PO_ds.Tables("Sir").Rows(inti).Item("DATA_NO"), String)
            Next

            '入  力：Data_No_CSV(全データ、なまぬるレコードは除く）	
            With MDL_Main.m_clsSir.m_Joken
                ' The shared condition object is reset with Initialize, then given only the
                ' data-number list, so GetDenpyoLst returns exactly the headers found by
                ' Read_D31_SIR_HD.
                .Initialize()
                .DataNo_CSV = strDatano

            End With

            ' The True argument is passed through to GetDenpyoLst unchanged. A negative result
            ' aborts before anything is deleted.
            lngRtn = MDL_Main.m_clsSir.GetDenpyoLst(list_sirhd, PO_ErrMsg, True)
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            ' Each header is flagged Del and deleted one at a time under PI_MntYmd. The first
            ' negative result stops the loop, and this loop does nothing to restore headers
            ' already deleted.
            For i As Integer = 0 To list_sirhd.Count - 1
                sirhd = list_sirhd.Item(i)
                '-- 更新指示
                sirhd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del

                lngRtn = MDL_Main.m_clsSir.DeleteOneDenpyo(sirhd, PI_MntYmd, False, PO_ErrMsg, False)
                If lngRtn < RTN_OK Then
                    GoTo PROC_EXIT

                End If

            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：レンタル分
    '　引数：PI_MntYmd - (INP)対象年月
    '　　　：PO_ds     - (OUT)dataset
    '　　　：PO_ErrMsg - (OUT)戻りメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function Insert_UriRental(ByVal PI_MntYmd As String, ByRef PO_ds As DataSet, ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer
        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim sql As New System.Text.StringBuilder
        Dim list_sirhd As New List(Of CLS_D31_Sir.gtypSirHd)

        Try
            PO_ErrMsg = ""

            '-- 貸し出し分のデータを取得
            lngRtn = Read_D08_SYUKKA(PO_ds, PO_ErrMsg)
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            ' When no rental is outstanding the path succeeds early. This also keeps
            ' Read_D13_HENKYAK from building its IN clause from an empty list of shipment numbers.
            If PO_ds.Tables("Syukka").Rows.Count = 0 Then
                lngFncRtn = RTN_OK
                GoTo PROC_EXIT

            End If

            '-- 返却分のデータを取得
            lngRtn = Read_D13_HENKYAK(PO_ds, PO_ErrMsg)
            ' Both return tables, HenkSumi and KonkaiHenk, must be loaded before the next two
            ' steps, which read them.
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            ' Subtracts earlier returns from each shipment and drops fully returned rows. It must
            ' run before the headers are built, so that cleared rentals produce no lines.
            lngRtn = Edit_SyukkaData(PO_ds, PO_ErrMsg)
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            '-- 仕入データ作成
            lngRtn = MakeList_SirHd_Rental(PO_ds, list_sirhd, PO_ErrMsg)
            ' The list holds every rental header built from Syukka and KonkaiHenk. Nothing has
            ' been written to the database yet at this point.
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            '-- 仕入データの作成
            lngRtn = Insert_SirDenpyo(list_sirhd, PI_MntYmd, PO_SaiWrnMsg, PO_ErrMsg)
            ' Inserts the rental headers. PO_SaiWrnMsg collects any warning the slip class
            ' reports.
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT
            End If


            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：単価売り上げ分
    '　引数：PI_MntYmd - (INP)対象年月
    '　　　：PO_ds     - (OUT)dataset
    '　　　：PO_ErrMsg - (OUT)戻りメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function Insert_UriHanbai(ByVal PI_MntYmd As String, ByRef PO_ds As DataSet, ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer
        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim sql As New System.Text.StringBuilder
        Dim list_sirhd As New List(Of CLS_D31_Sir.gtypSirHd)

        Try
            PO_ErrMsg = ""

            '-- 売上データを取得
            lngRtn = ReadHanbai_D12_URI_BD(PO_ds, PO_ErrMsg)
            ' There is no early exit on zero rows. An empty UriHanbai table yields an empty header
            ' list, and Insert_SirDenpyo then inserts nothing.
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            '-- 仕入データ作成
            lngRtn = MakeList_SirHd_Hanbai(PO_ds, list_sirhd, PO_ErrMsg)
            ' Sales headers are built in a fresh list, so rental and sales lines never share a
            ' header even when their keys match.
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT

            End If

            '-- 仕入データの作成
            lngRtn = Insert_SirDenpyo(list_sirhd, PI_MntYmd, PO_SaiWrnMsg, PO_ErrMsg)
            ' Same insert routine as the rental path, so the progress step counter advances once
            ' more here.
            If lngRtn < RTN_OK Then
                GoTo PROC_EXIT
            End If


            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：仕入処理対象取引先の情報取得
    '　引数：PO_ds          - (OUT)dataset
    '　　　：PO_ErrMsg      - (OUT)戻りメッセージ
    '　戻値：0           - 正常終了
    '　　　：0以外     - エラー
    '----------------------------------------------------------------------------
    Private Function Read_WLS10_SIHA_SIME_2(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" M42.* ")
            sql.AppendLine("FROM ")
            ' Target suppliers are this terminal's and company's work-table rows with DATA_FL = 1,
            ' joined to the supplier master on payee code. One payee row can therefore yield
            ' several suppliers, and only supplier columns are kept.
            sql.AppendLine(" WLS10_SIHA_SIME_2 AS WS10 ")
            sql.AppendLine("LEFT JOIN M42_SIRSK AS M42 ON ")
            sql.AppendLine(" M42.SIHSK_CD = WS10.SIHSK_CD AND ")
            sql.AppendLine(" M42.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("WHERE ")
            sql.AppendLine(" WS10.DATA_FL = 1 AND ")
            sql.AppendLine(" WS10.TANID = '" + FK01.gstrTanmatu + "' AND")
            sql.AppendLine(" WS10.KAISYA_CD = '" + FK01.gstrKaiCd + "'")

            ' Rows go into table TaisyoSirsk. The header builders later search it by SIRSK_CD for
            ' payee, names, tax and rounding settings.
            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), PO_ds, "TaisyoSirsk") < RTN_OK Then
                PO_ErrMsg = "対象の仕入先コードの取得に失敗しました"
                GoTo PROC_EXIT
            End If

            sql.Length = 0
            ' Loads every staff row of the company with its department and that department's
            ' business-unit code. Both header builders take BUKA_CD and JIGYOU_CD from this Tanto
            ' table by TAN_CD.
            sql.AppendLine("SELECT ")
            sql.AppendLine(" M29.TAN_CD, ")
            sql.AppendLine(" M29.BUKA_CD, ")
            sql.AppendLine(" M28.JIGYOU_CD ")
            sql.AppendLine("FROM")
            sql.AppendLine(" M29_TANTO AS M29 ")
            sql.AppendLine(" LEFT JOIN M28_BUKA AS M28 ON ")
            sql.AppendLine("   M28.BUKA_CD = M29.BUKA_CD AND ")
            sql.AppendLine("   M28.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("WHERE")
            sql.AppendLine(" M29.KAISYA_CD = '" + FK01.gstrKaiCd + "'")

            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), PO_ds, "Tanto") < RTN_OK Then
                PO_ErrMsg = "担当者マスタの取得に失敗しました"
                GoTo PROC_EXIT
            End If

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：貸し出し分の売上データの読込
    '　引数：PO_ds          - (OUT)dataset
    '　　　：PO_ErrMsg      - (OUT)戻りメッセージ
    '　戻値：0           - 正常終了
    '　　　：0以外     - エラー
    '----------------------------------------------------------------------------
    Private Function Read_D08_SYUKKA(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" D08.* ")
            sql.AppendLine(" , D06.TAN_CD ")
            sql.AppendLine(" , D07.GENTANKA ")
            sql.AppendLine(" , D07.TANI_NM ")
            sql.AppendLine(" , D07_Kihon.GENTANKA AS KIHON_GENTANKA ")
            sql.AppendLine(" , M62.HIN_SYU_BNR ")
            ' When the item master has no match or KAZEI_SIRCD is null, IsNull substitutes the
            ' fixed code 'Q2'. Every row then carries a tax code for the rate lookup.
            sql.AppendLine(" , IsNull(M52.KAZEI_SIRCD ,'Q2') AS HN_KAZEI_SIRCD ")
            ' ZAN_SUR starts as the shipped quantity. Edit_SyukkaData overwrites it once earlier
            ' returns are subtracted.
            sql.AppendLine(" , D08.SYUKKA_SUR AS ZAN_SUR ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D08_SYUKKA AS D08 ")
            sql.AppendLine("LEFT JOIN D06_JYU_HD AS D06 ON ")
            sql.AppendLine(" D06.JDATA_NO = D08.JDATA_NO AND ")
            sql.AppendLine(" D06.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            ' D07_JYU_BD is joined twice on the same order line with different GYO_SYU_FL values.
            ' The RentalOneDen row gives GENTANKA and TANI_NM, and the RentalKihon row gives
            ' KIHON_GENTANKA for the base line.
            sql.AppendLine("LEFT JOIN D07_JYU_BD AS D07 ON ")
            sql.AppendLine(" D07.GYO_SYU_FL = " + CType(FKDef.genmGyoSyuFl.RentalOneDen, String) + " AND ")
            sql.AppendLine(" D07.JDATA_NO = D08.JDATA_NO AND ")
            sql.AppendLine(" D07.JMEI_SEQ = D08.JMEI_SEQ AND ")
            sql.AppendLine(" D07.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("LEFT JOIN D07_JYU_BD AS D07_Kihon ON ")
            sql.AppendLine(" D07_Kihon.GYO_SYU_FL = " + CType(FKDef.genmGyoSyuFl.RentalKihon, String) + " AND ")
            sql.AppendLine(" D07_Kihon.JDATA_NO = D08.JDATA_NO AND ")
            sql.AppendLine(" D07_Kihon.JMEI_SEQ = D08.JMEI_SEQ AND ")
            sql.AppendLine(" D07_Kihon.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine(" M62.HIN_SYU_CD = D08.HIN_SYU_CD AND ")
            sql.AppendLine(" M62.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            sql.AppendLine(" M52.HIN_CD = D08.HIN_CD AND ")
            sql.AppendLine(" M52.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("WHERE ")
            ' A shipment is picked when its category is at or above Rent_Ikkatu, it is unreturned
            ' or returned after the previous close, and it started by the current close. An empty
            ' HEN_SUMI_YMD counts as unreturned, and yyyyMMdd strings compare in date order.
            sql.AppendLine(" M62.HIN_SYU_BNR >= " + CType(FKDef.genmHinSyuBnr.Rent_Ikkatu, String) + " AND ")
            sql.AppendLine(" (D08.HEN_SUMI_YMD = '' OR D08.HEN_SUMI_YMD > '" + m_PreSimeYmd + "') AND ")
            sql.AppendLine(" D08.START_YMD <= '" + m_KonSimeYmd + "' AND ")
            sql.AppendLine(" D08.SIRSK_CD IN (" + m_SirskCd_CSV + ") AND ")
            sql.AppendLine(" D08.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            ' Ordered by supplier, customer, site and order line, so rows that share a header
            ' arrive together and their lines are numbered in this order.
            sql.AppendLine(" ORDER BY D08.SIRSK_CD, D06.TOKSK_CD, D06.GENBA_CD, D08.JDATA_NO, D08.JMEI_SEQ ")

            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), PO_ds, "Syukka") < RTN_OK Then
                PO_ErrMsg = "貸出中データの取得に失敗しました"
                GoTo PROC_EXIT
            End If

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：貸し出し分の返却データの読込
    '　引数：PO_ds          - (OUT)dataset
    '　　　：PO_ErrMsg      - (OUT)戻りメッセージ
    '　戻値：0           - 正常終了
    '　　　：0以外     - エラー
    '----------------------------------------------------------------------------
    Private Function Read_D13_HENKYAK(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim sql As New System.Text.StringBuilder
        Dim tablename As String

        Try
            PO_ErrMsg = ""

            Dim strSyukkaDataNo As String = ""

            ' Shipment numbers are numeric and joined unquoted, for example 101,102,205, for the
            ' IN clause. Insert_UriRental calls this only when Syukka has at least one row.
            For idx As Integer = 0 To PO_ds.Tables("Syukka").Rows.Count - 1
                If idx <> 0 Then
                    strSyukkaDataNo = strSyukkaDataNo + ","
                End If
                strSyukkaDataNo = strSyukkaDataNo + CType(PO_ds.Tables("Syukka").Rows(idx).Item("SYUKKA_DATA_NO"), String)
            Next

            '0:前回請求締日までの返却分、1:当月の返却分
            For i As Integer = 0 To 1
                ' Both passes use the same query and differ only in the date filter. Pass 0 fills
                ' HenkSumi with returns up to the previous close; pass 1 fills KonkaiHenk with
                ' returns after it, up to the current close. Each return lands in at most one
                ' table.
                sql.Length = 0
                sql.AppendLine("SELECT ")
                sql.AppendLine(" D13.* ")
                sql.AppendLine(" , D54.LEASE_END_YMD ")
                sql.AppendLine("FROM ")
                sql.AppendLine(" D13_HENKYAK AS D13 ")
                ' LEASE_END_YMD comes from the inspection line linked to the return. The rental
                ' line builder uses it as the period end and for the remark of each current-period
                ' return.
                sql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
                sql.AppendLine("  D54.KENSYU_DATA_NO = D13.KENSYU_DATA_NO ")
                sql.AppendLine("  AND D54.KENSYU_MEI_SEQ = D13.KENSYU_MEI_SEQ ")
                sql.AppendLine("  AND D54.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
                sql.AppendLine("WHERE ")
                sql.AppendLine("D13.SYUKKA_DATA_NO IN (" + strSyukkaDataNo + ") ")

                If i = 0 Then
                    tablename = "HenkSumi"
                    sql.AppendLine(" AND D13.HENK_YMD <= '" + m_PreSimeYmd + "'")

                Else
                    tablename = "KonkaiHenk"
                    sql.AppendLine(" AND ( ")
                    sql.AppendLine(" '" + m_PreSimeYmd + "' < D13.HENK_YMD ")
                    sql.AppendLine(" AND D13.HENK_YMD <= '" + m_KonSimeYmd + "')  ")

                End If

                sql.AppendLine(" AND D13.KAISYA_CD = '" + FK01.gstrKaiCd + "'")

                ' tablename was set by the branch above. A failure in either pass aborts with one
                ' shared message.
                If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), PO_ds, tablename) < RTN_OK Then
                    PO_ErrMsg = "返却データの取得に失敗しました"
                    GoTo PROC_EXIT
                End If

            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function


    '----------------------------------------------------------------------------
    '　機能：単価売り上げの売上データの読込
    '　引数：PO_ds          - (OUT)dataset
    '　　　：PO_ErrMsg      - (OUT)戻りメッセージ
    '　戻値：0           - 正常終了
    '　　　：0以外     - エラー
    '----------------------------------------------------------------------------
    Private Function ReadHanbai_D12_URI_BD(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            sql.AppendLine("SELECT ")
            sql.AppendLine(" D12.* ")
            sql.AppendLine(" , D11.TOKSK_CD ")
            sql.AppendLine(" , D11.GENBA_CD ")
            sql.AppendLine(" , D11.DEN_YMD ")
            sql.AppendLine(" , D11.TAN_CD ")
            sql.AppendLine(" , M62.HIN_SYU_BNR ")
            ' Same 'Q2' fallback as the rental query, so sales lines also always have a tax code
            ' for FK14_GetZeirit.
            sql.AppendLine(" , IsNull(M52.KAZEI_SIRCD ,'Q2') AS HN_KAZEI_SIRCD ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D12_URI_BD AS D12 ")
            sql.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            sql.AppendLine(" D11.DATA_NO = D12.DATA_NO AND ")
            sql.AppendLine(" D11.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("LEFT JOIN M62_HIN_SYU AS M62 ON ")
            sql.AppendLine(" M62.HIN_SYU_CD = D12.HIN_SYU_CD AND ")
            sql.AppendLine(" M62.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            sql.AppendLine(" M52.HIN_CD = D12.HIN_CD AND ")
            sql.AppendLine(" M52.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("WHERE ")
            ' Sales lines are limited to target suppliers and to categories below Rent_Ikkatu, the
            ' complement of the rental query's filter. An item category therefore feeds only one
            ' of the two paths.
            sql.AppendLine(" D12.SIRSK_CD IN (" + m_SirskCd_CSV + ") ")
            sql.AppendLine(" AND (")
            ' The window is open at the previous close and closed at the current close, the same
            ' window as the KonkaiHenk returns. A sale dated on the previous close belongs to the
            ' earlier run.
            sql.AppendLine("  '" + m_PreSimeYmd + "' < D11.DEN_YMD ")
            sql.AppendLine("  AND  D11.DEN_YMD <= '" + m_KonSimeYmd + "') ")
            sql.AppendLine(" AND M62.HIN_SYU_BNR < " + CType(FKDef.genmHinSyuBnr.Rent_Ikkatu, String))
            sql.AppendLine(" AND D12.GYO_SYU_FL = " + CType(FKDef.genmGyoSyuFl.GyouNomi, String))
            sql.AppendLine(" AND D12.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            ' Ordered by supplier and sale date, so lines within each header follow sale order.
            sql.AppendLine(" ORDER BY D12.SIRSK_CD, D11.DEN_YMD, D12.DATA_NO, D12.LINE_NO ")

            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), PO_ds, "UriHanbai") < RTN_OK Then
                PO_ErrMsg = "売上データの取得に失敗しました"
                GoTo PROC_EXIT
            End If

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：仕入データの読込
    '　引数：PO_ds          - (OUT)dataset
    '　　　：PO_ErrMsg      - (OUT)戻りメッセージ
    '　戻値：0           - 正常終了
    '　　　：0以外     - エラー
    '----------------------------------------------------------------------------
    Private Function Read_D31_SIR_HD(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim sql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            sql.Length = 0
            ' DISTINCT is needed because the query starts from lines, and one header with several
            ' lines would otherwise be listed once per line.
            sql.AppendLine("SELECT DISTINCT ")
            sql.AppendLine(" D31.DATA_NO ")
            sql.AppendLine("FROM ")
            sql.AppendLine(" D32_SIR_BD AS D32 ")
            sql.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON ")
            sql.AppendLine(" D31.DATA_NO = D32.DATA_NO AND ")
            sql.AppendLine(" D31.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine("WHERE ")
            ' Matches lines stamped with the current close in SIME_YMD_AUTO, which both line
            ' builders write. The filter also requires GYO_SYU_FL GyouNomi and a target supplier,
            ' so a re-run finds the slips an earlier run made for these suppliers.
            sql.AppendLine(" D32.SIME_YMD_AUTO = '" + m_KonSimeYmd + "' AND ")
            sql.AppendLine(" D32.GYO_SYU_FL = " + CType(FKDef.genmGyoSyuFl.GyouNomi, String) + " AND ")
            sql.AppendLine(" D31.SIRSK_CD IN (" + m_SirskCd_CSV + ") AND ")
            sql.AppendLine(" D32.KAISYA_CD = '" + FK01.gstrKaiCd + "'")
            sql.AppendLine(" ORDER BY D31.DATA_NO ")

            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), PO_ds, "Sir") < RTN_OK Then
                PO_ErrMsg = "仕入データの取得に失敗しました"
                GoTo PROC_EXIT
            End If

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：前回請求締日算出
    '　引数：PO_PreSimeYmd    - (OUT)前回請求締日
    '　　　：PO_ErrMsg        - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Public Function Calc_PreSimeYmd_Sirsk(ByRef PO_PreSimeYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim lngFncRtn As Integer = RTN_ERR

        Try

            ' Preset to eight blanks, so after an exception the caller gets blanks rather than a
            ' stale value. The return code stays RTN_ERR in that case.
            PO_PreSimeYmd = Space(8)

            Dim SimeKonGetsu As String = Com06_DDto99(m_KonSimeYmd)
            Call Com06.ToYMDFormat(SimeKonGetsu, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

            Dim sysdt As Date
            Dim simeNissu As String

            ' Reads the day from offset 6 and the year-month from the first six characters, so the
            ' string must be yyyyMMdd here. The month's first day moves back one month and the day
            ' digits are put back: day 25 gives day 25 of the prior month. Starting from the first
            ' keeps AddMonths from clamping a day like 31.
            simeNissu = SimeKonGetsu.Substring(6, 2)
            sysdt = Com06_ToDate(SimeKonGetsu.Substring(0, 6) + "01", False)
            PO_PreSimeYmd = sysdt.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_PreSimeYmd = PO_PreSimeYmd.Substring(0, 6) + simeNissu

            PO_PreSimeYmd = Com06_99toDD(PO_PreSimeYmd)

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return lngFncRtn
    End Function

    '----------------------------------------------------------------------------
    '　機能：貸し出し分の売上データと返却データの調整
    '　引数：PI_ds         - (INP)dataSet
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0             - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function Edit_SyukkaData(ByRef PI_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""

            '-- データセットの編集
            For lngcntIdx As Integer = PI_ds.Tables("Syukka").Rows.Count - 1 To 0 Step -1

                ' Rows are visited from last to first, so RemoveAt never shifts a row that is
                ' still to be visited.
                Dim dr As DataRow = PI_ds.Tables("Syukka").Rows(lngcntIdx)
                Dim decHenkSurSum As Decimal = 0

                '-- 売上の残数量再計算
                Dim drHenks() As DataRow = PI_ds.Tables("HenkSumi").Select( _
                                                        "SYUKKA_DATA_NO = " + CType(dr("SYUKKA_DATA_NO"), String), "")

                ' Adds up every return of this shipment made up to the previous close. Returns
                ' after that are handled later as separate lines and are not subtracted here.
                For i As Integer = 0 To drHenks.Length - 1
                    decHenkSurSum = decHenkSurSum + CType(drHenks(i)("HENK_SUR"), Decimal)
                Next

                ' Shipped 10 with earlier returns of 4 and 6 gives ZAN_SUR 0, and the row is
                ' dropped. Shipped 10 with one return of 3 gives 7, and the row is kept.
                dr("ZAN_SUR") = CType(dr("SYUKKA_SUR"), Decimal) - decHenkSurSum

                '-- 残数量＝０の場合、行を削除する
                If CType(dr("ZAN_SUR"), Decimal) = 0 Then
                    ' Only an exact zero removes the row. A negative remainder stays and is
                    ' carried into the line builder.
                    PI_ds.Tables("Syukka").Rows.RemoveAt(lngcntIdx)
                End If

            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try


        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：貸し出し分の仕入データ構造体作成
    '　引数：PI_ds         - (INP)dataSet
    '　　　：PO_listSirHd  - (OUT)貸し出し分の仕入データ配列(header)
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function MakeList_SirHd_Rental(ByRef PI_ds As DataSet, ByRef PO_listSirHd As List(Of CLS_D31_Sir.gtypSirHd), ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim lngSirHdIdx As Integer
        Dim sirhd As New CLS_D31_Sir.gtypSirHd

        Dim arrSirBd As DataRow()

        Try
            PO_ErrMsg = ""

            ' Each builder and insert step advances the shared step number and sets the progress
            ' range to the number of rows it will count.
            m_SyoriStepNo = m_SyoriStepNo + 1
            m_frmSyori.ShowProgress(m_SyoriStepNo, 0, PI_ds.Tables("Syukka").Rows.Count - 1)

            For i As Integer = 0 To PI_ds.Tables("Syukka").Rows.Count - 1
                Dim dr As DataRow = PI_ds.Tables("Syukka").Rows(i)

                lngSirHdIdx = -1

                ' This shipment's returns in the current period. Each one becomes its own line,
                ' with the returned quantity and the lease end as period end.
                arrSirBd = PI_ds.Tables("KonkaiHenk").Select("SYUKKA_DATA_NO = " + CType(dr("SYUKKA_DATA_NO"), String), "")

                '-- 仕入データヘッダーの作成
                If i = 0 Then
                    '１レコード目の場合、無条件でヘッダーをセット
                    lngRtn = SetSirStruct_Hd_Rental(PI_ds, dr, sirhd, PO_ErrMsg)
                    ' The first row always starts a header in the sirhd declared above.
                    ' lngSirHdIdx stays -1, so that header is later appended.
                    If lngRtn <> RTN_OK Then
                        GoTo PROC_EXIT
                    End If
                Else
                    '２レコード目以降の場合、先に作成済みヘッダーを探してセットする
                    lngRtn = FindSameSirHd(PO_listSirHd, dr, lngSirHdIdx, PO_ErrMsg)
                    If lngRtn <> RTN_OK Then
                        GoTo PROC_EXIT
                    End If

                    ' No open header with the same supplier, customer, site and staff exists, so a
                    ' new header is built. Otherwise the existing header is reused, and its lines
                    ' grow from its current count.
                    If lngSirHdIdx = -1 Then
                        sirhd = New CLS_D31_Sir.gtypSirHd

                        lngRtn = SetSirStruct_Hd_Rental(PI_ds, dr, sirhd, PO_ErrMsg)
                        If lngRtn <> RTN_OK Then
                            GoTo PROC_EXIT
                        End If
                    Else
                        sirhd = PO_listSirHd(lngSirHdIdx)

                    End If

                End If

                '上記の意味合いと異なるが、既存の返却分又は初月ありの場合で算出した数量は本来売上数量のそれより多い
                '場合があり得る。無条件返却＞売上（あくまでも取込データとして）
                Dim zanSur As Decimal = CType(dr("ZAN_SUR"), Decimal)
                ' One line per current-period return. Each return also reduces the running
                ' remainder, which may go below zero when returns exceed the remaining quantity.
                For idx1 As Integer = 0 To arrSirBd.Length - 1

                    lngRtn = SetSirStruct_Bd_Rental(PI_ds, 0, dr, arrSirBd(idx1), sirhd, PO_ErrMsg)
                    If lngRtn <> RTN_OK Then
                        GoTo PROC_EXIT
                    End If

                    zanSur = zanSur - CType(arrSirBd(idx1)("HENK_SUR"), Decimal)
                Next
                '売上残（既存分）がある場合の貸与品明細のセット
                If zanSur <> 0 Then
                    ' The remainder gets one line with no return row, so its period runs to the
                    ' current close. ZAN_SUR 7 with one return of 2 gives lines of 2 and 5.
                    ' Returns of 2 and 5 leave 0 and add no remainder line.
                    lngRtn = SetSirStruct_Bd_Rental(PI_ds, zanSur, dr, Nothing, sirhd, PO_ErrMsg)
                    If lngRtn <> RTN_OK Then
                        GoTo PROC_EXIT
                    End If

                End If


                ' A header is stored only when it holds at least one line. A new header with
                ' lngSirHdIdx -1 is appended to the end of the list.
                If sirhd.Bd.Count > 0 Then
                    If lngSirHdIdx = -1 Then
                        PO_listSirHd.Add(sirhd)
                    Else
                        PO_listSirHd.Insert(lngSirHdIdx, sirhd)
                        PO_listSirHd.RemoveAt(lngSirHdIdx)
                    End If

                End If

                ' DoEvents lets the progress form redraw and register a Cancel click. The check
                ' below then ends the step with RTN_ERR and a cancel message.
                m_frmSyori.CountUp(m_SyoriStepNo)
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました"
                    GoTo PROC_EXIT
                End If

            Next

            '現金客税処理なし時uridef作成時用
            For i As Integer = 0 To PO_listSirHd.Count - 1
                ' Each finished header is passed, with m_sHinSyuCd_Zei, to the slip class's tax
                ' step. A failure leaves the Try with Exit Try, so the return stays RTN_ERR.
                lngRtn = m_clsSir.SetBdDenpyoZei_SyokeihiNasi(PO_listSirHd.Item(i), PO_ErrMsg, m_sHinSyuCd_Zei)
                If lngRtn <> RTN_OK Then
                    Exit Try
                End If
            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function


    '----------------------------------------------------------------------------
    '　機能：仕入データ構造体（仕入データヘッダー）作成
    '　引数：PI_ds         - dataSet
    '　　　：PI_drSyukka   - レンタル分データ・DataRow
    '　　　：PO_OneHd      - 構造体・仕入データヘッダー（INP/OUT）
    '　　　：PO_ErrMsg     - エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function SetSirStruct_Hd_Rental(ByRef PI_ds As DataSet, ByRef PI_drSyukka As DataRow, ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim drSirsk As DataRow()
        Dim drTanto As DataRow()

        Try
            '-- レンタル分の締日をデータの作成処理に使用する。
            PO_ErrMsg = ""

            '-- 仕入データヘッダーのセット
            PO_OneHd.Initialize()

            ' These four trimmed keys are the fields FindSameSirHd compares to decide whether a
            ' later row joins this header.
            PO_OneHd.SIRSK_CD = CType(PI_drSyukka("SIRSK_CD"), String).Trim()
            PO_OneHd.TAN_CD = CType(PI_drSyukka("TAN_CD"), String).Trim()
            PO_OneHd.TOKSK_CD = CType(PI_drSyukka("TOKSK_CD"), String).Trim()
            PO_OneHd.GENBA_CD = CType(PI_drSyukka("GENBA_CD"), String).Trim()

            ' Trimmed codes are matched against TaisyoSirsk and Tanto. Only the first matching row
            ' of each is used below.
            drSirsk = PI_ds.Tables("TaisyoSirsk").Select("SIRSK_CD = '" + PO_OneHd.SIRSK_CD + "'")
            drTanto = PI_ds.Tables("Tanto").Select("TAN_CD = '" + PO_OneHd.TAN_CD + "'")

            PO_OneHd.KAISYA_CD = FK01.gstrKaiCd
            PO_OneHd.DATA_NO = 0
            ' The slip date and delivery date are the current closing date whatever the shipment
            ' dates. Settlement and monthly closing dates are derived from it.
            PO_OneHd.DEN_YMD = m_KonSimeYmd
            PO_OneHd.HAIT_YMD = PO_OneHd.DEN_YMD
            FK01.FK01_CalcKessanYmd(PO_OneHd.DEN_YMD, PO_OneHd.SETL_YMD)
            FK01.FK01_CalcMonSimYmd(PO_OneHd.DEN_YMD, PO_OneHd.MON_SIMYMD)
            PO_OneHd.DEN_NO = 0
            ' If the supplier is missing from TaisyoSirsk or the staff code from Tanto, index 0
            ' throws. The Catch then returns RTN_ERR with the exception message.
            PO_OneHd.SIHSK_CD = CType(drSirsk(0)("SIHSK_CD"), String).Trim()
            PO_OneHd.SIRSK_NM1 = CType(drSirsk(0)("SIRSK_NM1"), String).Trim()
            PO_OneHd.SIRSK_NM2 = CType(drSirsk(0)("SIRSK_NM2"), String).Trim()
            PO_OneHd.GENKAKE_FL = CType(drSirsk(0)("GENKAKE_FL"), FKDef.genmGenKakeFl)
            ' A stored TAX_PROC_FL of 2 is recorded as DenSoto. Every other value is cast to the
            ' enum unchanged.
            If CType(drSirsk(0)("TAX_PROC_FL"), Integer) = 2 Then
                PO_OneHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
            Else
                PO_OneHd.TAX_PROC_FL = CType(drSirsk(0)("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            End If
            PO_OneHd.BUKA_CD = CType(drTanto(0)("BUKA_CD"), String).Trim()
            PO_OneHd.JIGYOU_CD = CType(drTanto(0)("JIGYOU_CD"), String).Trim()
            ' The closing date passes through Com06_DDto99 before it is stored as SIME_YMD, while
            ' DEN_YMD keeps the unconverted value.
            PO_OneHd.SIME_YMD = Com06_DDto99(m_KonSimeYmd)
            PO_OneHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi
            PO_OneHd.SIME_SAKUSEI_FL = 1
            PO_OneHd.KNG_HSU_FL = CType(drSirsk(0)("KNG_HSU_FL"), FKDef.genmKngHsuFl)
            PO_OneHd.TAX_HSU_FL = CType(drSirsk(0)("TAX_HSU_FL"), FKDef.genmTaxHsuFl)

            PO_OneHd.INPMAN = FK01.gstrInpMan

            ' Headers are flagged Add, so InsertOneDenpyo treats them as new. DATA_NO and DEN_NO
            ' are left at 0.
            PO_OneHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：仕入データ構造体（仕入データ明細）作成
    '　引数：PI_ds         - (INP)dataSet
    '　　　：PI_zanSur     - (INP)返却だけでは賄いきれない売上残数量
    '　　　：PI_drSyukka   - (INP)レンタル分売上データ・DataRow
    '　　　：PI_drHenk     - (INP)レンタル分返却データ・DataRow
    '　　　：PO_OneHd      - (INP/OUT)作成済み仕入データヘッダー(Ref)
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function SetSirStruct_Bd_Rental(ByRef PI_ds As DataSet, ByVal PI_zanSur As Decimal, ByRef PI_drSyukka As DataRow, _
                                     ByRef PI_drHenk As DataRow, ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim sirbd As New CLS_D31_Sir.gtypSirBd
        Dim strLeaseBikou As String = ""

        Try
            PO_ErrMsg = ""
            sirbd.Initialize()

            ' Numbers lines from 1 within the header, counting lines already added. LINE_NO
            ' mirrors MEI_SEQ, so a reused header continues its numbering.
            sirbd.MEI_SEQ = PO_OneHd.Bd.Count + 1
            sirbd.LINE_NO = sirbd.MEI_SEQ

            sirbd.DENKU_CD = "110"
            sirbd.JDATA_NO = CType(PI_drSyukka("JDATA_NO"), Integer)
            sirbd.JYU_NO = CType(PI_drSyukka("JYU_NO"), String)
            sirbd.JMEI_SEQ = CType(PI_drSyukka("JMEI_SEQ"), Integer)
            sirbd.SOUKO_CD = ""
            sirbd.HIN_CD = CType(PI_drSyukka("HIN_CD"), String)
            sirbd.HIN_NM1 = CType(PI_drSyukka("HIN_NM1"), String)
            sirbd.KIKAKU = CType(PI_drSyukka("KIKAKU"), String)
            sirbd.HIN_SYU_CD = CType(PI_drSyukka("HIN_SYU_CD"), String)
            sirbd.HIN_SYU_BNR = CType(PI_drSyukka("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
            ' The tax rate is looked up by tax code and the header's slip date. All lines of one
            ' run therefore use the rate in force at the current close.
            sirbd.KAZEI_CD = CType(PI_drSyukka("HN_KAZEI_SIRCD"), String)
            '税率取得
            sirbd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, sirbd.KAZEI_CD, PO_OneHd.DEN_YMD)

            '返却関連情報
            If PI_drHenk Is Nothing Then
                '返却なしは貸与品明細の数量は売上残数をセットする
                sirbd.SUR = PI_zanSur
            Else
                ' A return line carries only the returned quantity. The remainder line built from
                ' PI_zanSur covers what is still out.
                sirbd.SUR = CType(PI_drHenk("HENK_SUR"), Decimal)
            End If

            sirbd.TANI_NM = CType(PI_drSyukka("TANI_NM"), String)
            '元単価セット
            '1回で請求入力されるレンタル分は貸出中基本及び貸出中明細の両方の単価が作成されるがここでは明細のもの
            'を取得する（貸出中基本及び貸出中明細の単価は同一とする）
            '長期物の場合、当月貸与品分が翌月以降に別データとして作成される仕様に対応し、当月単価を貸与品単価と
            'する。
            If sirbd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu OrElse _
                sirbd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu Then

                ' For Rent_Ikkatu and Rent_HigimeIkkatu, the unit price is set only when the
                ' rental started after the previous close and by the current close. Otherwise
                ' TANKA keeps its Initialize value.
                If m_PreSimeYmd < CType(PI_drSyukka("START_YMD"), String) AndAlso _
                    CType(PI_drSyukka("START_YMD"), String) <= m_KonSimeYmd Then
                    sirbd.TANKA = CType(PI_drSyukka("GENTANKA"), Decimal)
                End If

            Else
                ' Every other rental category takes the order line's GENTANKA for every line, in
                ' every period.
                sirbd.TANKA = CType(PI_drSyukka("GENTANKA"), Decimal)
            End If

            ' The pre-tax unit price starts equal to TANKA. Tax on these lines is computed on the
            ' amount below.
            sirbd.TANKA_ZEIOFF = sirbd.TANKA

            sirbd.SYUKKA_DATA_NO = CType(PI_drSyukka("SYUKKA_DATA_NO"), Integer)
            ' Stamps the current close on the line. Read_D31_SIR_HD uses this stamp to find and
            ' delete these slips on a later run.
            sirbd.SIME_YMD_AUTO = m_KonSimeYmd

            '-- 請求期間_FROM値の取得
            If CType(PI_drSyukka("START_YMD"), String).Trim <= m_PreSimeYmd_NextDay Then
                ' The period starts at the later of the rental start and the day after the
                ' previous close. A rental started long ago is billed only from the day after the
                ' previous close.
                sirbd.KIKAN_FROM = m_PreSimeYmd_NextDay
            Else
                sirbd.KIKAN_FROM = CType(PI_drSyukka("START_YMD"), String).Trim
            End If

            '-- 請求期間_To値の取得
            If PI_drHenk Is Nothing Then
                ' A line with no return row runs to the current close. A return line ends at the
                ' lease end of that return.
                sirbd.KIKAN_TO = m_KonSimeYmd
            Else
                sirbd.KIKAN_TO = CType(PI_drHenk("LEASE_END_YMD"), String)
                strLeaseBikou = "ﾘｰｽ止=" + Com06_DayFmt(CType(PI_drHenk("LEASE_END_YMD"), String))
            End If

            '-- 月数、日数を取得
            Dim decNobeNissu As Decimal
            ' Month-based rentals count as one month and zero days, whatever the period dates.
            If sirbd.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_TukigimeOnly Then
                '-- 月決めの場合
                sirbd.TUKISU = 1
                sirbd.NISSU = 0


            Else
                '-- 日決め入力、日決め月示の場合
                sirbd.TUKISU = 0
                ' The lease ended before the period start. The span from the day after the lease
                ' end to the previous close is counted and negated. For example, a lease end on
                ' day 15 with a previous close on day 20 gives the span 16 to 20, and its day
                ' count is made negative.
                If sirbd.KIKAN_TO < sirbd.KIKAN_FROM Then
                    ' 貸出期間から仕入のBD行を作成ため
                    ' 0～-1の場合に貸出期間入力ともに前月中の月の期間ととる
                    Dim Kikan_From2 As Date
                    Dim Kikan_From As String
                    Kikan_From2 = Com06_ToDate(sirbd.KIKAN_TO, False)
                    Kikan_From2 = Kikan_From2.AddDays(1)
                    Kikan_From = Kikan_From2.ToString("yyyyMMdd")
                    sirbd.KIKAN_FROM = Kikan_From
                    sirbd.KIKAN_TO = m_PreSimeYmd
                    Com06_CalcNobeNissu(sirbd.KIKAN_FROM, sirbd.KIKAN_TO, decNobeNissu)
                    ' Convert.ToInt32 rounds the day count before it is negated.
                    sirbd.NISSU = Convert.ToInt32(decNobeNissu) * (-1)
                Else
                    ' Normal case: the day count of the period from KIKAN_FROM to KIKAN_TO, as
                    ' computed by Com06_CalcNobeNissu.
                    Com06_CalcNobeNissu(sirbd.KIKAN_FROM, sirbd.KIKAN_TO, decNobeNissu)
                    sirbd.NISSU = Convert.ToInt32(decNobeNissu)

                End If


            End If

            '-- 金額算出
            BillingCalculator.Sir_AutoCalc_Kin(sirbd.DENKU_CD, sirbd.HIN_SYU_BNR, sirbd.SUR, sirbd.TANKA, _
                                        sirbd.TUKISU, sirbd.NISSU, PO_OneHd.KNG_HSU_FL, sirbd.KIN, False, "エラー表示する")

            '-- 消費税の算出（明細行）
            sirbd.ZEIOFF = sirbd.KIN
            ' ZEIOFF is given the line amount before the tax routine runs, which works from the
            ' header's tax-processing and rounding flags and the line's rate.
            BillingCalculator.Sir_AutoCalc_LineZei(sirbd.KIN, PO_OneHd.TAX_PROC_FL, PO_OneHd.TAX_HSU_FL, sirbd.ZEIRIT, sirbd.ZEIOFF, sirbd.ZEI)

            '-- 備考作成
            sirbd.BIKOU = "開始日=" + Com06_DayFmt(CType(PI_drSyukka("START_YMD"), String).Trim)
            ' Return lines append the lease-end note after a space. Other lines end with a single
            ' trailing space.
            sirbd.BIKOU += " " + strLeaseBikou

            sirbd.INPMAN = FK01.gstrInpMan

            sirbd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            ' The base line is added only for rentals that started in this period, the same window
            ' used for the lump-sum unit price above.
            If m_PreSimeYmd < CType(PI_drSyukka("START_YMD"), String) AndAlso _
                    CType(PI_drSyukka("START_YMD"), String) <= m_KonSimeYmd Then

                lngRtn = SetSirStruct_Bd_Kihon(PI_ds, PI_drSyukka, PO_OneHd, sirbd, PO_ErrMsg)
                If lngRtn < RTN_OK Then
                    GoTo PROC_EXIT

                End If
            End If


            ' The line is added only after SetSirStruct_Bd_Kihon has filled its KihonLine through
            ' the ByRef argument, so the stored line carries its base line.
            PO_OneHd.Bd.Add(sirbd)

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：仕入データ構造体（仕入データ明細）の基本行を作成
    '　引数：PI_ds         - (INP)dataSet
    '　　　：PI_drSyukka   - (INP)レンタル分売上データ・DataRow
    '　　　：PO_OneHd      - (INP/OUT)作成済み仕入データヘッダー(Ref)
    '　　　：PO_Bd         - (OUT)Bd構造体（Ref)
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function SetSirStruct_Bd_Kihon(ByRef PI_ds As DataSet, ByRef PI_drSyukka As DataRow, ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd, _
                                           ByRef PO_Bd As CLS_D31_Sir.gtypSirBd, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""
            ' The base line shares the parent line's tax code, rate and quantity. Only its unit
            ' price comes from KIHON_GENTANKA.
            PO_Bd.KihonLine.Initialize()
            PO_Bd.KihonLine.ExistLine = True
            PO_Bd.KihonLine.KAZEI_CD = PO_Bd.KAZEI_CD
            PO_Bd.KihonLine.ZEIRIT = PO_Bd.ZEIRIT

            '基本行の金額、消費税の取得
            '元単価セット
            PO_Bd.KihonLine.TANKA = CType(PI_drSyukka("KIHON_GENTANKA"), Decimal)

            '-- 金額算出
            BillingCalculator.Sir_AutoCalc_KihonKin(PO_Bd.DENKU_CD, PO_Bd.HIN_SYU_BNR, PO_Bd.SUR, PO_Bd.KihonLine.TANKA, _
                                                   PO_OneHd.KNG_HSU_FL, PO_Bd.KihonLine.KIN, "エラー表示する")

            '-- 消費税の算出（明細行・基本行）
            PO_Bd.KihonLine.ZEIOFF = PO_Bd.KihonLine.KIN
            ' Tax is computed the same way as for the parent line, with the header flags and the
            ' shared rate.
            With PO_Bd.KihonLine
                BillingCalculator.Sir_AutoCalc_LineZei(.KIN, PO_OneHd.TAX_PROC_FL, PO_OneHd.TAX_HSU_FL, .ZEIRIT, .ZEIOFF, .ZEI)

            End With
            PO_Bd.KihonLine.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

        Return lngFncRtn

    End Function


    '----------------------------------------------------------------------------
    '　機能：仕入データの作成
    '　引数：PI_listSirHd  - (INP)仕入データ配列(header)
    '　　　：PI_MntYmd     - (INP)年月
    '　　　：PO_SaiWrnMsg  - (OUT)最大数量警告メッセージ
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0          - 正常終了
    '　　　：0以外    - エラー
    '----------------------------------------------------------------------------
    Private Function Insert_SirDenpyo(ByRef PI_listSirHd As List(Of CLS_D31_Sir.gtypSirHd), ByVal PI_MntYmd As String, _
                            ByRef PO_SaiWrnMsg As String, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer

        Try
            PO_ErrMsg = ""

            m_SyoriStepNo = m_SyoriStepNo + 1
            ' The progress range is the number of headers. One count is added per inserted header.
            m_frmSyori.ShowProgress(m_SyoriStepNo, 0, PI_listSirHd.Count - 1)

            For i As Integer = 0 To PI_listSirHd.Count - 1
                ' Headers are inserted one at a time. The first negative result stops the loop,
                ' and this loop does nothing to undo headers already inserted.
                lngRtn = m_clsSir.InsertOneDenpyo(PI_listSirHd.Item(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, False)
                If lngRtn < RTN_OK Then
                    GoTo PROC_EXIT

                End If

                m_frmSyori.CountUp(m_SyoriStepNo)
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました"
                    GoTo PROC_EXIT
                End If

            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：単価売り上げの仕入データ構造体作成
    '　引数：PI_ds         - (INP)dataSet
    '　　　：PO_listSirHd  - (OUT)売上取込データ分の仕入データ配列(header)
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Private Function MakeList_SirHd_Hanbai(ByRef PI_ds As DataSet, ByRef PO_listSirHd As List(Of CLS_D31_Sir.gtypSirHd), ByRef PO_ErrMsg As String) As Integer

        ' The attribute above stops this method from being inlined or optimised. Frame 0 in its
        ' Catch block therefore names this method.
        Dim lngFncRtn As Integer = RTN_ERR
        Dim lngRtn As Integer
        Dim lngSirHdIdx As Integer
        Dim sirhd As New CLS_D31_Sir.gtypSirHd

        Try
            PO_ErrMsg = ""

            m_SyoriStepNo = m_SyoriStepNo + 1
            m_frmSyori.ShowProgress(m_SyoriStepNo, 0, PI_ds.Tables("UriHanbai").Rows.Count - 1)

            ' Unlike the rental path, every sales row gives exactly one line, and there are no
            ' return tables or remainders.
            For i As Integer = 0 To PI_ds.Tables("UriHanbai").Rows.Count - 1
                Dim dr As DataRow = PI_ds.Tables("UriHanbai").Rows(i)

                lngSirHdIdx = -1

                '-- 仕入データヘッダーの作成
                If i = 0 Then
                    '１レコード目の場合、無条件でヘッダーをセット
                    lngRtn = SetSirStruct_Hd_Hanbai(PI_ds, dr, sirhd, PO_ErrMsg)
                    If lngRtn <> RTN_OK Then
                        GoTo PROC_EXIT

                    End If
                Else
                    '２レコード目以降の場合、先に作成済みヘッダーを探してセットする
                    lngRtn = FindSameSirHd(PO_listSirHd, dr, lngSirHdIdx, PO_ErrMsg)
                    If lngRtn <> RTN_OK Then
                        GoTo PROC_EXIT

                    End If
                    If lngSirHdIdx = -1 Then
                        sirhd = New CLS_D31_Sir.gtypSirHd

                        lngRtn = SetSirStruct_Hd_Hanbai(PI_ds, dr, sirhd, PO_ErrMsg)
                        If lngRtn <> RTN_OK Then
                            GoTo PROC_EXIT

                        End If
                    Else
                        sirhd = PO_listSirHd(lngSirHdIdx)

                    End If

                End If

                '-- 単価売り上げ分の仕入データ明細の作成
                lngRtn = SetSirStruct_Bd_Hanbai(PI_ds, dr, sirhd, PO_ErrMsg)
                ' Lines are always added, so even a new header reaches the list with at least one
                ' line.
                If lngRtn <> RTN_OK Then
                    GoTo PROC_EXIT

                End If


                ' A new header (index -1) is appended to the end of the list.
                If lngSirHdIdx = -1 Then
                    PO_listSirHd.Add(sirhd)
                Else
                    PO_listSirHd.Insert(lngSirHdIdx, sirhd)
                    PO_listSirHd.RemoveAt(lngSirHdIdx)
                End If

                m_frmSyori.CountUp(m_SyoriStepNo)
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました"
                    GoTo PROC_EXIT
                End If

            Next

            '現金客税処理なし時uridef作成時用
            For i As Integer = 0 To PO_listSirHd.Count - 1
                lngRtn = m_clsSir.SetBdDenpyoZei_SyokeihiNasi(PO_listSirHd.Item(i), PO_ErrMsg, m_sHinSyuCd_Zei)
                If lngRtn <> RTN_OK Then
                    Exit Try
                End If
            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

PROC_EXIT:

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：作成済み仕入データヘッダーの検索
    '　引数：PI_listSirHd  - (INP)仕入データ配列(header)
    '　　　：PI_dr         - (INP)取込データのDataRow
    '　　　：PO_idx        - (OUT)作成済み仕入データヘッダーのIndex
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function FindSameSirHd(ByRef PI_listSirHd As List(Of CLS_D31_Sir.gtypSirHd), ByRef PI_dr As DataRow, _
                                           ByRef PO_idx As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim lngFncRtn As Integer = RTN_ERR

        Try
            PO_ErrMsg = ""
            ' -1 means no usable header was found. Callers then build a new one.
            PO_idx = -1

            For i As Integer = 0 To PI_listSirHd.Count - 1
                ' A header whose line count equals FK01.gunyTAX_LAST_LINE_NO - 1 is skipped. A row
                ' that would match only that header starts a new header with the same keys.
                If PI_listSirHd(i).Bd.Count <> FK01.gunyTAX_LAST_LINE_NO - 1 Then

                    ' All four keys must match after trimming on both sides. The first match in
                    ' list order wins.
                    If PI_listSirHd(i).SIRSK_CD.Trim = CType(PI_dr("SIRSK_CD"), String).Trim Then
                        If PI_listSirHd(i).TOKSK_CD.Trim = CType(PI_dr("TOKSK_CD"), String).Trim Then
                            If PI_listSirHd(i).GENBA_CD.Trim = CType(PI_dr("GENBA_CD"), String).Trim Then
                                If PI_listSirHd(i).TAN_CD.Trim = CType(PI_dr("TAN_CD"), String).Trim Then
                                    PO_idx = i
                                    Exit For
                                End If
                            End If
                        End If
                    End If

                End If

            Next

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

        Return lngFncRtn

    End Function


    '----------------------------------------------------------------------------
    '　機能：仕入データ構造体（仕入データヘッダー）作成
    '　引数：PI_ds         - dataSet
    '　　　：PI_drUri      - 売上取込データのDataRow
    '　　　：PO_OneHd      - 構造体・仕入データヘッダー（INP/OUT）
    '　　　：PO_ErrMsg     - エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function SetSirStruct_Hd_Hanbai(ByRef PI_ds As DataSet, ByRef PI_drUri As DataRow, ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim drSirsk As DataRow()
        Dim drTanto As DataRow()

        Try
            PO_ErrMsg = ""

            '-- 仕入データヘッダーのセット
            PO_OneHd.Initialize()
            ' Fields are filled as in SetSirStruct_Hd_Rental, so a change to one header builder
            ' usually needs the same change in the other.
            PO_OneHd.SIRSK_CD = CType(PI_drUri("SIRSK_CD"), String).Trim()
            PO_OneHd.TAN_CD = CType(PI_drUri("TAN_CD"), String).Trim()
            PO_OneHd.TOKSK_CD = CType(PI_drUri("TOKSK_CD"), String).Trim()
            PO_OneHd.GENBA_CD = CType(PI_drUri("GENBA_CD"), String).Trim()

            drSirsk = PI_ds.Tables("TaisyoSirsk").Select("SIRSK_CD = '" + PO_OneHd.SIRSK_CD + "'")
            drTanto = PI_ds.Tables("Tanto").Select("TAN_CD = '" + PO_OneHd.TAN_CD + "'")

            PO_OneHd.KAISYA_CD = FK01.gstrKaiCd
            PO_OneHd.DATA_NO = 0
            ' The slip date is the current close, not the sale date. The sale date appears only in
            ' each line's remark.
            PO_OneHd.DEN_YMD = m_KonSimeYmd
            PO_OneHd.HAIT_YMD = PO_OneHd.DEN_YMD
            FK01.FK01_CalcKessanYmd(PO_OneHd.DEN_YMD, PO_OneHd.SETL_YMD)
            FK01.FK01_CalcMonSimYmd(PO_OneHd.DEN_YMD, PO_OneHd.MON_SIMYMD)
            PO_OneHd.DEN_NO = 0
            PO_OneHd.SIHSK_CD = CType(drSirsk(0)("SIHSK_CD"), String).Trim()
            PO_OneHd.SIRSK_NM1 = CType(drSirsk(0)("SIRSK_NM1"), String).Trim()
            PO_OneHd.SIRSK_NM2 = CType(drSirsk(0)("SIRSK_NM2"), String).Trim()
            PO_OneHd.GENKAKE_FL = CType(drSirsk(0)("GENKAKE_FL"), FKDef.genmGenKakeFl)
            If CType(drSirsk(0)("TAX_PROC_FL"), Integer) = 2 Then
                PO_OneHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
            Else
                PO_OneHd.TAX_PROC_FL = CType(drSirsk(0)("TAX_PROC_FL"), FKDef.genmTaxProcFl)
            End If
            PO_OneHd.BUKA_CD = CType(drTanto(0)("BUKA_CD"), String).Trim()
            PO_OneHd.JIGYOU_CD = CType(drTanto(0)("JIGYOU_CD"), String).Trim()
            PO_OneHd.SIME_YMD = Com06_DDto99(m_KonSimeYmd)
            PO_OneHd.KEIJO_FL = FKDef.genmKeijoFl.Sumi
            PO_OneHd.SIME_SAKUSEI_FL = 1
            PO_OneHd.KNG_HSU_FL = CType(drSirsk(0)("KNG_HSU_FL"), FKDef.genmKngHsuFl)
            PO_OneHd.TAX_HSU_FL = CType(drSirsk(0)("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
            PO_OneHd.INPMAN = FK01.gstrInpMan
            PO_OneHd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

        Return lngFncRtn

    End Function

    '----------------------------------------------------------------------------
    '　機能：仕入データ構造体（仕入データ明細）作成（売上ベース）
    '　引数：PI_ds         - (INP)dataSet
    '　　　：PI_drUri      - (INP)売上データ（取込データ）のDataRow
    '　　　：PO_OneHd      - (INP/OUT)作成済み仕入データヘッダー(Ref)
    '　　　：PO_ErrMsg     - (OUT)エラーメッセージ
    '　戻値：0         - 正常終了
    '　　　：0以外   - エラー
    '----------------------------------------------------------------------------
    Private Function SetSirStruct_Bd_Hanbai(ByRef PI_ds As DataSet, ByRef PI_drUri As DataRow, ByRef PO_OneHd As CLS_D31_Sir.gtypSirHd, ByRef PO_ErrMsg As String) As Integer

        Dim lngFncRtn As Integer = RTN_ERR
        Dim sirbd As New CLS_D31_Sir.gtypSirBd

        Try
            PO_ErrMsg = ""
            sirbd.Initialize()

            ' Line numbering continues from the header's existing line count, as in the rental
            ' builder.
            sirbd.MEI_SEQ = PO_OneHd.Bd.Count + 1
            sirbd.LINE_NO = sirbd.MEI_SEQ

            sirbd.DENKU_CD = "110"
            sirbd.JDATA_NO = CType(PI_drUri("JDATA_NO"), Integer)
            sirbd.JYU_NO = CType(PI_drUri("JYU_NO"), String)
            sirbd.JMEI_SEQ = CType(PI_drUri("JMEI_SEQ"), Integer)
            ' The warehouse comes from the sales row here, while rental lines leave SOUKO_CD
            ' empty.
            sirbd.SOUKO_CD = CType(PI_drUri("SOUKO_CD"), String)
            sirbd.HIN_CD = CType(PI_drUri("HIN_CD"), String)
            sirbd.HIN_NM1 = CType(PI_drUri("HIN_NM1"), String)
            sirbd.KIKAKU = CType(PI_drUri("KIKAKU"), String)
            sirbd.HIN_SYU_CD = CType(PI_drUri("HIN_SYU_CD"), String)
            sirbd.HIN_SYU_BNR = CType(PI_drUri("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
            sirbd.KAZEI_CD = CType(PI_drUri("HN_KAZEI_SIRCD"), String)
            '税率取得
            sirbd.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, sirbd.KAZEI_CD, PO_OneHd.DEN_YMD)
            ' Quantity and unit price come straight from the sales line. No remaining-quantity or
            ' period logic applies.
            sirbd.SUR = CType(PI_drUri("SUR"), Decimal)
            sirbd.TANI_NM = CType(PI_drUri("TANI_NM"), String)
            sirbd.TANKA = CType(PI_drUri("GENTANKA"), Decimal)
            sirbd.TANKA_ZEIOFF = sirbd.TANKA

            ' These numbers link the purchase line back to its shipment, sales line and inspection
            ' line.
            sirbd.SYUKKA_DATA_NO = CType(PI_drUri("SYUKKA_DATA_NO"), Integer)
            sirbd.URI_DATA_NO = CType(PI_drUri("DATA_NO"), Integer)
            sirbd.URI_MEI_SEQ = CType(PI_drUri("MEI_SEQ"), Integer)
            sirbd.KENSYU_DATA_NO = CType(PI_drUri("KENSYU_DATA_NO"), Integer)
            sirbd.KENSYU_MEI_SEQ = CType(PI_drUri("KENSYU_MEI_SEQ"), Integer)
            ' Stamped with the current close like the rental lines, so a re-run's delete step
            ' finds these lines too.
            sirbd.SIME_YMD_AUTO = m_KonSimeYmd '売上分の締日

            '-- 金額算出
            BillingCalculator.Sir_AutoCalc_Kin(sirbd.DENKU_CD, sirbd.HIN_SYU_BNR, sirbd.SUR, sirbd.TANKA, _
                                        sirbd.TUKISU, sirbd.NISSU, PO_OneHd.KNG_HSU_FL, sirbd.KIN, False, "エラー表示する")

            '-- 消費税の算出（明細行）
            sirbd.ZEIOFF = sirbd.KIN
            ' TUKISU and NISSU are never set in this builder, so the amount routine gets their
            ' Initialize values.
            BillingCalculator.Sir_AutoCalc_LineZei(sirbd.KIN, PO_OneHd.TAX_PROC_FL, PO_OneHd.TAX_HSU_FL, sirbd.ZEIRIT, sirbd.ZEIOFF, sirbd.ZEI)

            '-- 備考作成
            sirbd.BIKOU = "売上日＝" + Com06_DayFmt(CType(PI_drUri("DEN_YMD"), String))
            ' The remark records the sale date, because the header date is the closing date.
            sirbd.INPMAN = FK01.gstrInpMan

            sirbd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            ' The line is added to the header passed in. MakeList_SirHd_Hanbai then places that
            ' header in its list.
            PO_OneHd.Bd.Add(sirbd)

            lngFncRtn = RTN_OK

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

        Return lngFncRtn

    End Function


End Module
