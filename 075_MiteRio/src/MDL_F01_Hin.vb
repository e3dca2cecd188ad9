' Imports product master rows from a tab- or comma-separated text file into the product table, and
' builds the list of importable items shown to the user. Import_Hin drives a run: it checks add
' and edit rights, reads every line at once, loads lookup lists through GetMasterList_NeedAlways
' and then GetOtherMaster, and inside one database transaction passes each line to CheckDataLine
' and then to Kousin. CheckDataLine maps field i of a line to the item ID stored at position i of
' m_arrID, validates it and fills a product structure. It also sets the shared flag m_existMyRec,
' which Kousin reads right afterwards to choose insert or update, so the two calls must stay
' paired for each line. A failing line stops the run, gets its 1-based line number put in front of
' the message, and rolls the whole transaction back; SetListHinItem lists every MyId item except
' the product code, tagged with its ID.
Option Strict On
Option Explicit On

Imports System.IO

Module MDL_F01_Hin

    ''' <summary>
    ''' Program ID passed to FK01_GetKengen; the rights value returned for it must allow both adding
    ''' and editing, or Import_Hin stops before the file is opened.
    ''' </summary>
    Const C_PG_ID As String = "M52"

    'ID定義
    Private Enum MyId

        ''' <summary>
        ''' Each MyId value is an item ID as held in m_arrID for one file column. CheckDataLine and
        ''' SetListHinItem both switch on these numbers, and SetListHinItem walks every value from 0
        ''' up to ListEnd - 1, so the values must stay contiguous with no gaps or duplicates.
        ''' </summary>
        HIN_CD = 0

        HIN_KM = 1
        HIN_NM = 2
        HIN_RM = 3
        JIGYOU_CD = 4

        ''' <summary>
        ''' The three classification codes must stay consecutive: SetListHinItem builds the label
        ''' suffix as intI - HIN_BNR_CD1 + 1, so HIN_BNR_CD3 (7) gives 7 - 5 + 1 = 3.
        ''' </summary>
        HIN_BNR_CD1 = 5
        HIN_BNR_CD2 = 6
        HIN_BNR_CD3 = 7
        SEIBI_BNR_CD = 8
        HIN_SYU_CD = 9
        KIZAI_FL = 10
        ZAIKO_YOUHI = 11
        TANPIN_FL = 12
        SYOKEIHI_FL = 13

        ''' <summary>
        ''' Three groups of three, one group per accounting package: debit account, sub-account flag
        ''' and sub-account. CheckDataLine clears all nine fields unless gunyMIHARAI_OPTION is Ari
        ''' and SYOKEIHI_FL is nonzero, and SetListHinItem shows only the group for the configured
        ''' package.
        ''' </summary>
        BUGYO_KARI_KMK = 14
        BUGYO_KARI_HJO_FL = 15
        BUGYO_KARI_HJO = 16
        DAIJIN_KARI_KMK = 17
        DAIJIN_KARI_HJO_FL = 18
        DAIJIN_KARI_HJO = 19
        YAYOI_KARI_KMK = 20
        YAYOI_KARI_HJO_FL = 21
        YAYOI_KARI_HJO = 22

        ''' <summary>
        ''' HIN_KBN1 to HIN_KBN5 are matched with one "Case ... To ..." range in CheckDataLine, so
        ''' they must stay consecutive; the label number is ID - HIN_KBN1 + 1, e.g. HIN_KBN4 (26)
        ''' gives 4.
        ''' </summary>
        HIN_KBN1 = 23
        HIN_KBN2 = 24
        HIN_KBN3 = 25
        HIN_KBN4 = 26
        HIN_KBN5 = 27

        KAZEI_URICD = 28
        KAZEI_SIRCD = 29

        TANA_HOU = 30
        GENKA_HOU = 31
        JISYA_TASYA_FL = 32
        HOSYO_NISSU = 33
        IDLE_VALID_FL = 34

        SEIBI_NISSU = 35

        ''' <summary>
        ''' Every ID from here through ZAIKO_TNK_NUKI (36 to 69, 34 items) shares one validation
        ''' path in CheckDataLine: numeric, 0 to 999999999, stored as Decimal.
        ''' </summary>
        HGEN_TNK_NUKI = 36
        HSIR_TNK_NUKI = 37
        HURI_TNK_NUKI = 38
        URI_TNK1_NUKI = 39
        URI_TNK2_NUKI = 40
        URI_TNK3_NUKI = 41
        URI_TNK4_NUKI = 42
        HGEN_TNK_NUKI_KIHON = 43
        HURI_TNK_NUKI_KIHON = 44
        URI_TNK1_NUKI_KIHON = 45
        URI_TNK2_NUKI_KIHON = 46
        URI_TNK3_NUKI_KIHON = 47
        URI_TNK4_NUKI_KIHON = 48
        HGEN_TNK_NUKI_RENT = 49
        HURI_TNK_NUKI_RENT = 50
        URI_TNK1_NUKI_RENT = 51
        URI_TNK2_NUKI_RENT = 52
        URI_TNK3_NUKI_RENT = 53
        URI_TNK4_NUKI_RENT = 54
        HGEN_TNK_NUKI_HI = 55
        HURI_TNK_NUKI_HI = 56
        ''' <summary>
        ''' The ten accessory code IDs are matched as a range in GetOtherMaster, CheckDataLine and
        ''' SetListHinItem; mapping any of them makes GetOtherMaster load the product list into
        ''' m_lstHin.
        ''' </summary>
        URI_TNK1_NUKI_HI = 57
        URI_TNK2_NUKI_HI = 58
        URI_TNK3_NUKI_HI = 59
        URI_TNK4_NUKI_HI = 60
        HGEN_TNK_NUKI_TUKI = 61
        HURI_TNK_NUKI_TUKI = 62
        URI_TNK1_NUKI_TUKI = 63
        URI_TNK2_NUKI_TUKI = 64
        URI_TNK3_NUKI_TUKI = 65
        URI_TNK4_NUKI_TUKI = 66
        ''' <summary>
        ''' Accessory quantities, also matched as a range; the label number is ID - SUR_ACCESSORY_1
        ''' + 1, e.g. SUR_ACCESSORY_10 (98) gives 10, and values must lie in 0 to 9999999.
        ''' </summary>
        MESSON_GEN_TNK_NUKI = 67
        MESSON_TNK_NUKI = 68
        ZAIKO_TNK_NUKI = 69

        TANI_NM = 70

        TOKSK_CD = 71
        SIRSK_CD = 72

        TANI_JUR = 73
        KNG_HSU_FL = 74
        KAKERITU_YOUHI = 75
        GAZO_PATH = 76
        COMMENT = 77
        NOUHIN_PRIN_FL = 78

        HIN_CD_ACCESSORY_1 = 79
        HIN_CD_ACCESSORY_2 = 80
        HIN_CD_ACCESSORY_3 = 81
        HIN_CD_ACCESSORY_4 = 82
        HIN_CD_ACCESSORY_5 = 83
        HIN_CD_ACCESSORY_6 = 84
        HIN_CD_ACCESSORY_7 = 85
        HIN_CD_ACCESSORY_8 = 86
        HIN_CD_ACCESSORY_9 = 87
        HIN_CD_ACCESSORY_10 = 88

        SUR_ACCESSORY_1 = 89
        SUR_ACCESSORY_2 = 90
        SUR_ACCESSORY_3 = 91
        SUR_ACCESSORY_4 = 92
        SUR_ACCESSORY_5 = 93
        SUR_ACCESSORY_6 = 94
        SUR_ACCESSORY_7 = 95
        SUR_ACCESSORY_8 = 96
        SUR_ACCESSORY_9 = 97
        SUR_ACCESSORY_10 = 98
        SIYO_KBN = 99

        BIKOU = 100
        BIKOU2 = 101
        BIKOU3 = 102

        ''' <summary>
        ''' ListEnd is one past the last real item and bounds the loop in SetListHinItem. A new item
        ''' goes before it with ListEnd raised by one, plus a Case in CheckDataLine (otherwise its
        ''' Case Else rejects the ID) and a Case in SetListHinItem (otherwise its Text stays blank
        ''' and it is never listed).
        ''' </summary>
        ListEnd = 103

    End Enum

    'クラス
    'Master
    Private m_clsHin As CLS_M52_Hin = Nothing
    ''' <summary>
    ''' GetMasterList_NeedAlways creates the product, warehouse, classification and tax readers on
    ''' every import. The business-unit, maintenance-class, product-type, customer and supplier
    ''' readers are created in GetOtherMaster only when their item is mapped, so an unmapped one may
    ''' still be Nothing.
    ''' </summary>
    Private m_clsJigyou As CLS_M20_Jigyou = Nothing
    Private m_clsSouko As CLS_M50_Souko = Nothing
    Private m_clsHinBnr As CLS_M51_HinBnr = Nothing
    Private m_clsSeibiBnr As CLS_M72_SeibiBnr = Nothing
    Private m_clsHinSyu As CLS_M62_HinSyu = Nothing
    Private m_clsKazei As CLS_M01_Kazei = Nothing
    Private m_clsToksk As CLS_M32_Toksk = Nothing
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing

    'Master類
    Private m_lstJigyou As New List(Of CLS_M20_Jigyou.gtypJigyou)
    ''' <summary>
    ''' Lookup lists are filled before the row loop and searched by trimmed CD in CheckDataLine. As
    ''' module fields they live across imports; a list whose item is not mapped is not reloaded.
    ''' </summary>
    Private m_lstSouko As New List(Of CLS_M50_Souko.gtypSouko)
    ''' <summary>
    ''' Trimmed code of the first level-1 classification returned by GetHinBnr; every line starts
    ''' with it, so HIN_BNR_CD1 is never blank even when that column is not mapped.
    ''' </summary>
    Private m_defaultHinBnrCd1 As String
    '折りたたみデータ不要なので直で持たせる
    Private m_lstHinBnr1 As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Filled only when SEIBI_BNR_CD is mapped; CheckDataLine consults it only for that item.
    ''' </summary>
    Private m_lstSeibiBnr As New List(Of MstDef.gtypBnr)
    ''' <summary>
    ''' Besides the HIN_SYU_CD check, CheckDataLine reads this list after the column loop to apply
    ''' the 27-day guarantee limit for month-prorated product types.
    ''' </summary>
    Private m_lstHinSyu As New List(Of CLS_M62_HinSyu.gtypHinSyu)
    ''' <summary>
    ''' Tax code rows; CheckDataLine treats rows with ZEIBUN 1 as sales codes and rows with ZEIBUN 2
    ''' as purchase codes.
    ''' </summary>
    Private m_lstKazei As New List(Of CLS_M01_Kazei.gtypKazeiHd)
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)

    ''' <summary>
    ''' Product list used to check accessory codes. It is loaded by GetOtherMaster before the row
    ''' loop, so products inserted by earlier lines of the same file are not in it.
    ''' </summary>
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
    ''' <summary>
    ''' Default sales and purchase tax codes copied into each line before its columns are read;
    ''' GetMasterList_NeedAlways resets both to the same values on every run and fails the import if
    ''' either is missing from the tax master.
    ''' </summary>
    Private m_defaultKazeiUriCd As String = "A2"
    Private m_defaultKazeiSirCd As String = "Q2"
    ''' <summary>
    ''' True when FncLockMyRec found the current line's product code. Only the HIN_CD case of
    ''' CheckDataLine resets and sets it; Kousin and the timestamp step at the end of CheckDataLine
    ''' read it.
    ''' </summary>
    Private m_existMyRec As Boolean
    Private m_existIdRm As Boolean '商品略名IDが指定されているか

    ''' <summary>
    ''' Returns C_NORMAL when every line was imported and committed, otherwise C_CONTROL_ERR with
    ''' the reason in PO_ErrMsg. PI_IdLineNo is the zero-based index of the first line to import, so
    ''' with PI_IdLineNo = 1 a header line at index 0 is skipped. Insert and update counts are left
    ''' in m_insCnt and m_updCnt.
    ''' </summary>
    Public Function Import_Hin(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, _
                                  ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer

        ' Stays C_CONTROL_ERR until after Commit; the Finally block reads it to decide whether to
        ' roll back.
        Dim Result As Integer = C_CONTROL_ERR
        ' True only between a successful BeginTrans and Commit, so Finally never rolls back a
        ' transaction that was not opened or was already committed.
        Dim blnTrans As Boolean = False


        Try
            PO_ErrMsg = ""

            ' Reset per run; after a failed run they still hold the counts of rows sent before the
            ' failure, even though those rows were rolled back.
            m_insCnt = 0
            m_updCnt = 0

            '権限チェック
            If FK01_GetKengen(C_PG_ID, gstrInpMan, iRtn, PO_ErrMsg) < 0 Then
                GoTo Exit_Function
            End If

            ' Both rights are required, because one file can hold new codes (insert) and existing
            ' codes (update) and which is which is known only line by line.
            If FK01_Kengen_CanAdd(iRtn) = False Or FK01_Kengen_CanEdit(iRtn) = False Then
                PO_ErrMsg = "商品登録の追加、変更権限がありません"
                GoTo Exit_Function
            End If

            ' Only an empty path is checked here; a missing or unreadable file raises from
            ' ReadAllLines and the Catch turns its message into PO_ErrMsg.
            If PI_FilePath = "" Then
                PO_ErrMsg = "商品マスタインポートのファイルパスが指定されていません"
                GoTo Exit_Function
            End If

            'プログレスバーセット
            m_frmSyori.SetBarValue(1, 0, 0)


            '全部一気読み
            Dim aryData() As String = Nothing
            ' m_txtCharactorCode 0 reads the file as code page 932 (Shift_JIS); any other value
            ' reads it as 65001 (UTF-8). The whole file is held in memory as one string per line.
            If m_txtCharactorCode = 0 Then
                aryData = File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                aryData = File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            'プログレスバー更新
            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read; the same pattern follows every stage and every imported line.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '毎回参照するマスタを取得
            If GetMasterList_NeedAlways(PO_ErrMsg) <> C_NORMAL Then
                ' GetMasterList_NeedAlways must run before GetOtherMaster because it creates
                ' m_clsHin, which GetOtherMaster uses to load the accessory product list.
                GoTo Exit_Function
            End If

            '他マスタを取得
            If GetOtherMaster(PO_ErrMsg) <> C_NORMAL Then
                GoTo Exit_Function
            End If
            'プログレスバーセット
            m_frmSyori.SetBarValue(aryData.Length, 0, 0)

            'トランザクション開始
            If gcnnMain.BeginTrans <> C_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Function
            End If

            ' All inserts, updates and FncLockMyRec calls below run inside this transaction on
            ' gcnnMain, so a failure on any line undoes the lines before it.
            blnTrans = True

            For i = PI_IdLineNo To aryData.Length - 1
                Dim udtHin As New CLS_M52_Hin.gtypHin
                ' A fresh structure per line, so no field value carries over from the previous
                ' line; only m_existMyRec is shared with Kousin.
                If CheckDataLine(aryData(i), udtHin, PO_ErrMsg) <> C_NORMAL Then
                    PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                    GoTo Exit_Function
                End If

                '商品マスタ追加・更新
                If Kousin(udtHin, PO_ErrMsg) <> C_NORMAL Then
                    PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & PO_ErrMsg
                    GoTo Exit_Function
                End If
                m_frmSyori.CountUp(3)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            Next
            ' Reached only after every line passed both steps; blnTrans is cleared right after so
            ' Finally does not roll back. If Commit throws, Result is still an error and blnTrans
            ' still True, so Finally attempts a rollback.
            gcnnMain.Commit()
            blnTrans = False
            Result = C_NORMAL

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message appends the
            ' declaring type and method name to the exception text; every method here builds its
            ' message the same way.
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrame As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & stkFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & stkFrame.GetMethod().Name
        Finally
            ' Finally also runs when a GoTo Exit_Function leaves the Try, so each early exit after
            ' BeginTrans ends in a rollback.
            If Result <> C_NORMAL And blnTrans = True Then
                'Commit前までに処理に失敗していた場合のみ Rollback
                gcnnMain.RollBack()
                blnTrans = False
            End If
        End Try

Exit_Function:
        Return Result
    End Function

    '毎回必要なマスタデータを取得
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        ' Loads the masters every import needs whatever columns are mapped: it creates the product
        ' reader, then loads warehouses, level-1 classifications and tax codes, checking for
        ' cancel between steps. It returns C_NORMAL or C_CONTROL_ERR with PO_ErrMsg set, and fails
        ' when no level-1 classification or tax code exists or when A2 or Q2 is missing.
        Dim intRtn As Integer
        Dim Result As Integer = C_CONTROL_ERR
        Try
            '初期化
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(6, 0, 0)

            ' === 内部クラス定義 =======================================================================
            m_clsHin = New CLS_M52_Hin(gcnnMain)

            ' --- プログレスバー更新
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            ' A negative return is an error whose message GetSouko has already placed in
            ' PO_ErrMsg.
            m_clsSouko = New CLS_M50_Souko(gcnnMain)
            intRtn = m_clsSouko.GetSouko(m_lstSouko, PO_ErrMsg)
            If intRtn < C_NORMAL Then
                GoTo Exit_Function
            End If

            ' --- プログレスバー更新
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            ' Loads level 1 only, with blank filters. Return 15 is handled as "none registered"
            ' and blocks the import, since every product gets a level-1 code and
            ' m_defaultHinBnrCd1 is taken from this list.
            m_clsHinBnr = New CLS_M51_HinBnr(gcnnMain)
            intRtn = m_clsHinBnr.GetHinBnr("1", m_lstHinBnr1, PO_ErrMsg, "", "")
            If intRtn < C_NORMAL Then
                GoTo Exit_Function
            ElseIf intRtn = 15 Then
                PO_ErrMsg = gstrHIN_BNR1 & "が１つも登録されていないので商品登録はできません"
                GoTo Exit_Function
            End If

            ' --- プログレスバー更新
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If
            ' Return 15 is handled as "no tax codes registered" and blocks the import, since each
            ' product needs a sales and a purchase tax code.
            m_clsKazei = New CLS_M01_Kazei(gcnnMain)
            intRtn = m_clsKazei.GetMstLst(m_lstKazei, True, PO_ErrMsg, True)
            If intRtn < C_NORMAL Then
                GoTo Exit_Function
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "課税区分が１つも登録されていないので商品登録はできません"
                GoTo Exit_Function
            End If

            ' --- プログレスバー更新
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            ' Reads index 0 directly, relying on the list being non-empty, which the 15 result
            ' above stands for.
            m_defaultHinBnrCd1 = m_lstHinBnr1(0).CD.Trim

            '課税売上扱い、課税仕入扱いコードが課税区分マスタになければエラー
            Dim existKazeiUri As Boolean = False
            Dim existKazeiSir As Boolean = False
            ' Reset on every call so the existence check below and the per-line defaults in
            ' CheckDataLine use the same A2 and Q2 codes.
            m_defaultKazeiUriCd = "A2"
            m_defaultKazeiSirCd = "Q2"
            ' Codes are trimmed before comparing, and a code counts only with the matching ZEIBUN
            ' (1 for A2, 2 for Q2). The loop stops as soon as both are found, e.g. after the third
            ' row of [A2/1, A9/1, Q2/2, Q9/2].
            For i = 0 To m_lstKazei.Count - 1
                If m_lstKazei.Item(i).ZEIBUN = 1 _
                        And m_lstKazei.Item(i).KAZEI.Trim = m_defaultKazeiUriCd Then
                    existKazeiUri = True
                End If
                If m_lstKazei.Item(i).ZEIBUN = 2 _
                        And m_lstKazei.Item(i).KAZEI.Trim = m_defaultKazeiSirCd Then
                    existKazeiSir = True
                End If

                'いずれかになければ判定用変数はどちらかが必ずTrueにならないのでそのままEXIT FOR
                If existKazeiUri = True And existKazeiSir = True Then
                    Exit For
                End If
            Next

            ' The sales code is checked first, so when both are missing only the A2 message is
            ' returned.
            If existKazeiUri = False Then
                PO_ErrMsg = "課税マスタにA2が登録されていません"
                GoTo Exit_Function
            End If
            If existKazeiSir = False Then
                PO_ErrMsg = "課税マスタにQ2が登録されていません"
                GoTo Exit_Function
            End If

            Result = C_NORMAL

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrame As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & stkFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & stkFrame.GetMethod().Name
        End Try

Exit_Function:
        Return Result
    End Function

    ''' <summary>
    ''' Loads only the lookup lists whose item IDs appear in m_arrID, and records in m_existIdRm
    ''' whether the short-name item is mapped. Lists for unmapped items are left untouched. Returns
    ''' C_NORMAL or C_CONTROL_ERR with PO_ErrMsg set.
    ''' </summary>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer

        Dim Result As Integer = C_CONTROL_ERR

        Try
            PO_ErrMsg = ""

            'How to get data depend on ID
            m_existIdRm = False
            ' m_existIdRm is recomputed here on every import, before any line is read, because
            ' CheckDataLine's HIN_NM case needs to know whether a separate short-name column
            ' exists regardless of column order.
            For i As Integer = 0 To m_arrID.Count - 1
                If m_arrID.Item(i) = CInt(MyId.HIN_RM) Then
                    '略称ID指定あり
                    m_existIdRm = True
                End If
                ' An ID that appears twice in m_arrID loads its list twice; IDs with no Case here
                ' need no lookup list.
                Select Case m_arrID.Item(i)
                    Case CInt(MyId.JIGYOU_CD)
                        m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < C_NORMAL Then
                            GoTo Exit_Function
                        End If
                    Case CInt(MyId.SEIBI_BNR_CD)
                        m_clsSeibiBnr = New CLS_M72_SeibiBnr(gcnnMain)
                        If m_clsSeibiBnr.GetSeibiBnr(m_lstSeibiBnr, PO_ErrMsg) < C_NORMAL Then
                            GoTo Exit_Function
                        End If

                    Case CInt(MyId.HIN_SYU_CD)
                        ' The product type class is created only once per module lifetime. The
                        ' list is loaded again on every import that maps HIN_SYU_CD.
                        If m_clsHinSyu Is Nothing Then
                            m_clsHinSyu = New CLS_M62_HinSyu(gcnnMain)
                        End If
                        If m_clsHinSyu.GetHinSyu(m_lstHinSyu, PO_ErrMsg, False) < C_NORMAL Then
                            GoTo Exit_Function

                        End If
                    Case CInt(MyId.TOKSK_CD)
                        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
                        If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < C_NORMAL Then
                            GoTo Exit_Function
                        End If
                    Case CInt(MyId.SIRSK_CD)
                        m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
                        If m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg) < C_NORMAL Then
                            GoTo Exit_Function
                        End If

                    ' Each mapped accessory column triggers a GetHin call into m_lstHin; m_clsHin
                    ' must already exist, which is why GetMasterList_NeedAlways runs first.
                    Case CInt(MyId.HIN_CD_ACCESSORY_1) To CInt(MyId.HIN_CD_ACCESSORY_10)
                        If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < C_NORMAL Then
                            GoTo Exit_Function
                        End If
                End Select
            Next


            Result = C_NORMAL

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrame As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & stkFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & stkFrame.GetMethod().Name
        End Try

Exit_Function:
        Return Result
    End Function

    ''' <summary>
    ''' Splits one line, validates each mapped field and writes it into PO_Struct, then applies
    ''' cross-field rules and sets the timestamps and input user. Returns C_NORMAL or C_CONTROL_ERR;
    ''' messages name the item and its 1-based column, and Import_Hin adds the line number.
    ''' </summary>
    Private Function CheckDataLine(ByVal PI_Line As String, ByRef PO_Struct As CLS_M52_Hin.gtypHin, _
                                   ByRef PO_ErrMsg As String) As Integer

        Dim strMyItemNm As String
        Dim Result As Integer = C_CONTROL_ERR
        Dim bRtn As Boolean
        Dim iRtn As Integer
        ' Shift_JIS is used only to count bytes: single-byte characters count 1, so GetByteCount
        ' equals Length only when every character is single-byte. "AB12" gives 4 bytes for 4
        ' characters and passes; "AB１" gives 4 bytes for 3 characters and is rejected.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Try
            PO_ErrMsg = ""

            '構造体初期化
            PO_Struct.Initialize(True)

            ' Initialize runs first, and these defaults then apply to a new product and to every
            ' item not mapped. For an existing product the structure is later passed to GetOneHin,
            ' so the defaults are only the starting point of what it loads.
            PO_Struct.NM1 = "(名称なし)"
            PO_Struct.RM = "(名称なし)"
            PO_Struct.HIN_BNR_CD1 = m_defaultHinBnrCd1

            PO_Struct.KAZEI_URICD = m_defaultKazeiUriCd
            PO_Struct.KAZEI_SIRCD = m_defaultKazeiSirCd

            ' Default flags for a new product: own-company, idle-valid, and zero guarantee days.
            PO_Struct.JISYA_TASYA_FL = genmJisyaTasyaFl.Jisya
            PO_Struct.IDLE_VALID_FL = genmIdleValidKbn.Valid
            PO_Struct.HOSYO_NISSU = 0

            'カンマ、タップセパレート判断
            Dim strData() As String = Nothing
            ' m_txtSeparator 0 splits on tab, any other value on comma. Split does not look at
            ' quotes, so a comma inside a quoted comma-separated field produces an extra field and
            ' shifts every later column.
            If m_txtSeparator = 0 Then
                strData = PI_Line.Split(CChar(vbTab))
            Else
                strData = PI_Line.Split(CChar(","))
            End If


            '項目数足りなければ
            '例外だと他ファイルResetExceptionかかるのでIf
            If strData.Length < m_arrID.Count Then
                'エラーしてOK
                PO_ErrMsg = "ファイルの項目数が足りません"
                ' Reached when the line has fewer fields than mapped items; e.g. three mapped IDs
                ' and the line "X<tab>Y" gives 2 < 3. Fields beyond m_arrID.Count are ignored.
                GoTo Exit_Function
            End If

            '各項目をセットと同時にチェック
            For i As Integer = 0 To m_arrID.Count - 1
                strData(i) = strData(i).Trim

                '前後のダブルコーテーション除去
                Dim strValue As String = strData(i).Trim
                ' Removes at most one double quote at each end after trimming: "AB" in quotes
                ' becomes AB, a lone quote becomes empty and the second test is skipped, and a
                ' quote inside the value is kept.
                If strValue <> "" Then
                    If strValue.Substring(0, 1) = """" Then
                        strValue = strValue.Substring(1)
                    End If
                    If strValue <> "" AndAlso strValue.Substring(strValue.Length - 1, 1) = """" Then
                        strValue = strValue.Substring(0, strValue.Length - 1)
                    End If
                End If


                '■項目追加 ②
                Select Case m_arrID.Item(i)
                    ' Product code checks run in this order: required, single-byte only, no
                    ' apostrophe, none of the forbidden symbols, Com06_IsCdVal, at most 14
                    ' characters. Because only single-byte characters get this far, 14 characters
                    ' equal the 14 bytes named in the message.
                    Case CInt(MyId.HIN_CD)
                        strMyItemNm = "商品コード" & "  (" & (i + 1).ToString & "列目)  "

                        '必須入力チェック
                        If strValue = "" Then
                            PO_ErrMsg = strMyItemNm & "が指定されていません"
                            GoTo Exit_Function
                        End If
                        '全角チェック
                        If enc.GetByteCount(strValue) <> strValue.Length Then
                            PO_ErrMsg = strMyItemNm & "に全角文字が入っています"
                            GoTo Exit_Function
                        End If

                        ' The apostrophe has its own message that shows the value, ahead of the
                        ' general symbol list.
                        If strValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strMyItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "  " & "   値 = " & strValue
                            GoTo Exit_Function
                        End If
                        If strValue.IndexOf("*") >= 0 _
                                Or strValue.IndexOf("/") >= 0 _
                                Or strValue.IndexOf("!") >= 0 _
                                Or strValue.IndexOf("#") >= 0 _
                                Or strValue.IndexOf("&") >= 0 _
                                Or strValue.IndexOf("?") >= 0 _
                                Or strValue.IndexOf("@") >= 0 _
                                Or strValue.IndexOf("(") >= 0 _
                                Or strValue.IndexOf(")") >= 0 _
                                Or strValue.IndexOf("<") >= 0 _
                                Or strValue.IndexOf(">") >= 0 _
                                Or strValue.IndexOf("[") >= 0 _
                                Or strValue.IndexOf("]") >= 0 _
                                Or strValue.IndexOf("「") >= 0 _
                                Or strValue.IndexOf("」") >= 0 _
                                Or strValue.IndexOf("{") >= 0 _
                                Or strValue.IndexOf("}") >= 0 _
                                Or strValue.IndexOf("【") >= 0 _
                                Or strValue.IndexOf("】") >= 0 _
                                Or strValue.IndexOf("|") >= 0 _
                                Or strValue.IndexOf("~") >= 0 _
                                Or strValue.IndexOf("`") >= 0 _
                                Or strValue.IndexOf("^") >= 0 _
                                Or strValue.IndexOf("_") >= 0 _
                                Or strValue.IndexOf("=") >= 0 _
                                Or strValue.IndexOf(":") >= 0 _
                                Or strValue.IndexOf(";") >= 0 _
                                Then
                            PO_ErrMsg = strMyItemNm & "に下記いずれかの使用禁止記号が入っています" & vbCrLf _
                                & "* / ! # & ? @  () <> [] 「」{} 【】" _
                                & "| ~ ` ^ _ = : ; " & vbCrLf _
                                & "値 = " & strValue
                            GoTo Exit_Function
                        End If


                        '商品には.はOKなので別判定関数を使う
                        If Com06_IsCdVal(strValue) = False Then
                            PO_ErrMsg = strMyItemNm & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        ' E.g. a 15-character code is rejected here even though it passed every
                        ' character check.
                        If strValue.Length > 14 Then
                            PO_ErrMsg = strMyItemNm & "が" & 14 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.CD = strValue

                        ' Reset before each lookup so the result for the previous line can never
                        ' decide insert or update for this one.
                        m_existMyRec = False
                        '存在チェック・項目取得
                        iRtn = m_clsHin.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        ' FncLockMyRec runs inside the import transaction. C_NORMAL means the code
                        ' exists, -150 means it does not and the line becomes an insert, and any
                        ' other result ends the line with the message FncLockMyRec set.
                        If iRtn = C_NORMAL Then
                            '存在あり
                            m_existMyRec = True
                            ' GetOneHin writes into PO_Struct, so for an existing product values
                            ' from columns placed before the code column in m_arrID can be
                            ' replaced by what it loads; columns after the code column override
                            ' the loaded values.
                            iRtn = m_clsHin.GetOneHin(PO_Struct.CD, PO_Struct, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If iRtn < C_NORMAL Then
                                GoTo Exit_Function
                            End If
                        ElseIf iRtn = -150 Then
                            '認識なし
                            m_existMyRec = False
                        Else
                            GoTo Exit_Function
                        End If


                    ' Optional; a half-width apostrophe becomes the full-width ’ and the text is
                    ' cut to 40 by Com06_StrCut rather than rejected when too long.
                    Case CInt(MyId.HIN_KM)
                        'カナ名は.無しにしない（単価有りが商品カナ名.TNAME_AND）
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 40, "L", False)
                        PO_Struct.KM = strValue
                    ' Required only when the item is mapped; when it is not, a new product keeps
                    ' the "(名称なし)" name.
                    Case CInt(MyId.HIN_NM)
                        strMyItemNm = "品名" & "  (" & (i + 1).ToString & "列目) "

                        '必須入力チェック
                        If strValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strMyItemNm & "は必ず値を指定してください"
                            GoTo Exit_Function
                        End If

                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 40, "L", False)
                        PO_Struct.NM1 = strValue

                        '略称IDが指定されていない場合は名称（品名）をセット
                        If m_existIdRm = False _
                                And (PO_Struct.RM.Trim = "(名称なし)" _
                                    Or PO_Struct.RM.Trim = "") Then
                            ' When no short-name column is mapped and the short name is still the
                            ' placeholder or blank, it follows the name, cut to 20. An existing
                            ' product with a stored short name keeps it; when HIN_RM is mapped
                            ' that column sets the short name instead.
                            PO_Struct.RM = Com06_StrCut(strValue, 20, "L", False)
                        End If
                    ' Required when mapped; apostrophes become ’ and the text is cut to 20.
                    Case CInt(MyId.HIN_RM)
                        strMyItemNm = "商品略名" & "  (" & (i + 1).ToString & "列目) "

                        '必須入力チェック
                        If strValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strMyItemNm & "は必ず値を指定してください"
                            GoTo Exit_Function
                        End If

                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 20, "L", False)
                        PO_Struct.RM = strValue


                        '■■以下固有チェック

                    Case CInt(MyId.JIGYOU_CD)    ' 事業所コード
                        ' Blank is accepted and stored as blank; any other value must equal a
                        ' trimmed code in m_lstJigyou.
                        If strValue <> "" Then
                            bRtn = False
                            For intCnt As Integer = 0 To m_lstJigyou.Count - 1
                                If m_lstJigyou(intCnt).CD.Trim = strValue Then
                                    bRtn = True
                                    Exit For
                                End If
                            Next
                            If bRtn = False Then
                                PO_ErrMsg = "事業所コード" & "  (" & (i + 1).ToString & "列目)  " _
                                    & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                                GoTo Exit_Function
                            End If
                        End If
                        PO_Struct.JIGYOU_CD = strValue

                    ' Required when mapped and must be a registered level-1 code; it replaces
                    ' m_defaultHinBnrCd1 for this line.
                    Case CInt(MyId.HIN_BNR_CD1)   ' 商品分類1コード
                        strMyItemNm = "商品分類コード１" & " (" & (i + 1).ToString & "列目)  "

                        '必須入力チェック
                        If strValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strMyItemNm & "は必ず値を指定してください"
                            GoTo Exit_Function
                        End If

                        bRtn = False
                        For intCnt As Integer = 0 To m_lstHinBnr1.Count - 1
                            If m_lstHinBnr1(intCnt).CD.Trim = strValue Then
                                bRtn = True
                                Exit For
                            End If
                        Next
                        If bRtn = False Then
                            PO_ErrMsg = strMyItemNm & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.HIN_BNR_CD1 = strValue

                    Case CInt(MyId.HIN_BNR_CD2)   ' 商品分類2コード
                        ' Levels 2 and 3 are stored without checks here; after all columns are
                        ' read, the hierarchy checks below verify them against the final
                        ' HIN_BNR_CD1.
                        PO_Struct.HIN_BNR_CD2 = strValue

                    Case CInt(MyId.HIN_BNR_CD3)   ' 商品分類3コード
                        PO_Struct.HIN_BNR_CD3 = strValue

                    Case CInt(MyId.SEIBI_BNR_CD)   ' 整備分類コード
                        If strValue <> "" Then
                            bRtn = False
                            For intCnt As Integer = 0 To m_lstSeibiBnr.Count - 1
                                If m_lstSeibiBnr(intCnt).CD.Trim = strValue Then
                                    bRtn = True
                                    Exit For
                                End If
                            Next
                            If bRtn = False Then
                                PO_ErrMsg = "整備分類コード" & "  (" & (i + 1).ToString & "列目)  " _
                                    & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                                GoTo Exit_Function
                            End If
                        End If
                        PO_Struct.SEIBI_BNR_CD = strValue

                    Case CInt(MyId.HIN_SYU_CD) ' 商品種別
                        ' Required when mapped and must match a trimmed code in m_lstHinSyu; the
                        ' same list later decides the guarantee-day limit.
                        If strValue = "" Then
                            PO_ErrMsg = "商品種別" & " (" & (i + 1).ToString & "列目)  " _
                                & "が指定されていません"
                            GoTo Exit_Function
                        End If

                        bRtn = False
                        For intCnt As Integer = 0 To m_lstHinSyu.Count - 1
                            If m_lstHinSyu(intCnt).CD.Trim = strValue Then
                                bRtn = True
                                Exit For
                            End If
                        Next
                        If bRtn = False Then
                            PO_ErrMsg = "商品種別" & " (" & (i + 1).ToString & "列目)  " _
                                & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.HIN_SYU_CD = strValue


                    Case CInt(MyId.KIZAI_FL) ' 機材フラグ
                        ' CStr of an enum member gives its numeric text, so the column must
                        ' contain the digits of one of the two members; the value is then
                        ' converted with CInt and cast.
                        If strValue <> CStr(genmKizaiFl.Sonota) _
                                And strValue <> CStr(genmKizaiFl.Car) Then
                            PO_ErrMsg = "機材タイプ" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & genmKizaiFl.Sonota & ", " & genmKizaiFl.Car & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.KIZAI_FL = CType(CInt(strValue), genmKizaiFl)

                    Case CInt(MyId.ZAIKO_YOUHI) ' 在庫要否　文字変換　必要->Need 不要->NotNeed
                        ' Accepts only the exact words 不要 and 必要; other spellings or numbers are
                        ' rejected, and the word is mapped to the enum.
                        If strValue <> "不要" And strValue <> "必要" Then
                            PO_ErrMsg = "在庫管理要否" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に「不要」「必要」以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        '文字で変換
                        If strValue = "必要" Then
                            PO_Struct.ZAIKO_YOUHI = genmZaikoYouhi.Need
                        Else
                            PO_Struct.ZAIKO_YOUHI = genmZaikoYouhi.NotNeed
                        End If


                    Case CInt(MyId.TANPIN_FL) ' 単品管理
                        ' "1" becomes True and "0" becomes False; anything else is rejected.
                        If strValue <> "1" _
                                And strValue <> "0" Then
                            PO_ErrMsg = "単品管理" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に 1, 0 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.TANPIN_FL = (strValue = "1")

                    Case CInt(MyId.SYOKEIHI_FL) ' 諸経費フラグ
                        ' denCount comes from PO_Struct: for an existing product it is the loaded
                        ' value when the code column came earlier, otherwise the value left by
                        ' Initialize. A nonzero count rejects the line whenever this column is
                        ' mapped, even if the value would not change.
                        If PO_Struct.denCount <> 0 Then
                            PO_ErrMsg = "伝票で１件以上使用している場合は、諸経費区分" & "  (" & (i + 1).ToString & "列目)  " _
                                & "を変更できません "
                            GoTo Exit_Function
                        End If
                        If strValue <> "1" _
                            And strValue <> "0" Then
                            PO_ErrMsg = "諸経費区分" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に「1」「0」以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        ' Stored as 0 or 1; the accounting step after the loop keys off this
                        ' value.
                        PO_Struct.SYOKEIHI_FL = CInt(strValue)

                    Case CInt(MyId.BUGYO_KARI_KMK)  ' 奉行借方科目
                        strMyItemNm = "奉行_借方科目" & " (" & (i + 1).ToString & "列目)  "
                        ' Single-byte only and at most 4; the accounting step below may clear it
                        ' again depending on settings.
                        If enc.GetByteCount(strValue) <> strValue.Length Then
                            PO_ErrMsg = strMyItemNm & "に全角文字が入っています"
                            GoTo Exit_Function
                        End If
                        If strValue.Length > 4 Then
                            PO_ErrMsg = strMyItemNm & "が" & 4 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.BUGYO_KARI_KMK = strValue


                    Case CInt(MyId.BUGYO_KARI_HJO_FL)   ' 奉行借方補助使用フラグ
                        If strValue <> "1" _
                                And strValue <> "0" Then
                            PO_ErrMsg = "奉行_借方補助使用ﾌﾗｸﾞ" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に「1」「0」以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        ' Stored as 0 or 1; when Yayoi is the configured package, the flag copy
                        ' below overwrites it with the Yayoi flag.
                        PO_Struct.BUGYO_KARI_HJO_FL = CInt(strValue)

                    Case CInt(MyId.BUGYO_KARI_HJO)   ' 奉行借方補助
                        strMyItemNm = "奉行_補助科目" & " (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strValue) <> strValue.Length Then
                            PO_ErrMsg = strMyItemNm & "に全角文字が入っています"
                            GoTo Exit_Function
                        End If
                        If strValue.Length > 4 Then
                            PO_ErrMsg = strMyItemNm & "が" & 4 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.BUGYO_KARI_HJO = strValue


                    Case CInt(MyId.DAIJIN_KARI_KMK)    ' 大臣借方科目
                        strMyItemNm = "大臣_借方科目" & " (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strValue) <> strValue.Length Then
                            PO_ErrMsg = strMyItemNm & "に全角文字が入っています"
                            GoTo Exit_Function
                        End If
                        If strValue.Length > 4 Then
                            PO_ErrMsg = strMyItemNm & "が" & 4 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.DAIJIN_KARI_KMK = strValue

                    Case CInt(MyId.DAIJIN_KARI_HJO_FL)   ' 大臣借方補助使用フラグ
                        If strValue <> "1" _
                                And strValue <> "0" Then
                            PO_ErrMsg = "大臣_借方補助使用ﾌﾗｸﾞ" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に「1」「0」以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.DAIJIN_KARI_HJO_FL = CInt(strValue)

                    Case CInt(MyId.DAIJIN_KARI_HJO)   ' 大臣借方補助
                        strMyItemNm = "大臣_補助科目" & " (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strValue) <> strValue.Length Then
                            PO_ErrMsg = strMyItemNm & "に全角文字が入っています"
                            GoTo Exit_Function
                        End If
                        If strValue.Length > 4 Then
                            PO_ErrMsg = strMyItemNm & "が" & 4 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.DAIJIN_KARI_HJO = strValue

                    Case CInt(MyId.YAYOI_KARI_KMK)   ' 弥生借方科目
                        strMyItemNm = "弥生_借方科目" & " (" & (i + 1).ToString & "列目)  "
                        ' Only the length is limited here, 24 characters, with no single-byte
                        ' check, unlike the other two packages.
                        If strValue.Length > 24 Then
                            PO_ErrMsg = strMyItemNm & "が" & 24 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.YAYOI_KARI_KMK = strValue

                    Case CInt(MyId.YAYOI_KARI_HJO_FL)   ' 弥生借方補助使用フラグ
                        If strValue <> "1" _
                                And strValue <> "0" Then
                            PO_ErrMsg = "弥生_借方補助使用ﾌﾗｸﾞ" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に「1」「0」以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.YAYOI_KARI_HJO_FL = CInt(strValue)

                    Case CInt(MyId.YAYOI_KARI_HJO)   ' 弥生借方補助
                        strMyItemNm = "弥生_補助科目" & " (" & (i + 1).ToString & "列目)  "
                        If strValue.Length > 24 Then
                            PO_ErrMsg = strMyItemNm & "が" & 24 & "ﾊﾞｲﾄを超えています     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.YAYOI_KARI_HJO = strValue


                    Case CInt(MyId.HIN_KBN1) To CInt(MyId.HIN_KBN5)   ' 商品区分
                        ' Label number from the ID, e.g. ID 25 gives 25 - 23 + 1 = 3.
                        strMyItemNm = "商品区分" & (m_arrID.Item(i) - MyId.HIN_KBN1 + 1).ToString _
                            & "  (" & (i + 1).ToString & "列目)  "
                        If enc.GetByteCount(strValue) <> strValue.Length Then
                            PO_ErrMsg = strMyItemNm & "に全角文字が入っています"
                            GoTo Exit_Function
                        End If
                        If strValue.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strMyItemNm & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "  " & "   値 = " & strValue
                            GoTo Exit_Function
                        End If

                        '半角1文字のみ
                        strValue = Com06_StrCut(strValue, 1, "L", False)

                        ' Before this, the value is cut to length 1 by Com06_StrCut, so a longer
                        ' single-byte value is shortened rather than rejected; the nested Select
                        ' then picks the matching field.
                        Select Case m_arrID.Item(i)
                            Case CInt(MyId.HIN_KBN1)
                                PO_Struct.HIN_KBN1 = strValue
                            Case CInt(MyId.HIN_KBN2)
                                PO_Struct.HIN_KBN2 = strValue
                            Case CInt(MyId.HIN_KBN3)
                                PO_Struct.HIN_KBN3 = strValue
                            Case CInt(MyId.HIN_KBN4)
                                PO_Struct.HIN_KBN4 = strValue
                            Case CInt(MyId.HIN_KBN5)
                                PO_Struct.HIN_KBN5 = strValue
                        End Select

                    Case CInt(MyId.KAZEI_URICD)    ' 課税売上コード
                        strMyItemNm = "課税区分売上ｺｰﾄﾞ" & "  " & "(" & (i + 1).ToString & "列目)  "

                        '必須入力チェック
                        If strValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strMyItemNm & "は必ず値を指定してください"
                            GoTo Exit_Function
                        End If

                        ' Required when mapped; the value must equal KAZEI of a row with ZEIBUN 1.
                        ' KAZEI is compared without Trim here, unlike the trimmed comparison in
                        ' GetMasterList_NeedAlways.
                        bRtn = False
                        For intCnt As Integer = 0 To m_lstKazei.Count - 1
                            If m_lstKazei.Item(intCnt).ZEIBUN = 1 _
                                    And m_lstKazei.Item(intCnt).KAZEI = strValue Then
                                bRtn = True
                                Exit For
                            End If
                        Next
                        If bRtn = False Then
                            PO_ErrMsg = strMyItemNm & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.KAZEI_URICD = strValue

                    Case CInt(MyId.KAZEI_SIRCD)    ' 課税仕入コード
                        strMyItemNm = "課税区分仕入ｺｰﾄﾞ" & "  " & "(" & (i + 1).ToString & "列目)  "

                        '必須入力チェック
                        If strValue = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" & strMyItemNm & "は必ず値を指定してください"
                            GoTo Exit_Function
                        End If

                        bRtn = False
                        For intCnt As Integer = 0 To m_lstKazei.Count - 1
                            ' Same rule for the purchase code, matched against rows with ZEIBUN 2.
                            If m_lstKazei.Item(intCnt).ZEIBUN = 2 _
                                    And m_lstKazei.Item(intCnt).KAZEI = strValue Then
                                bRtn = True
                                Exit For
                            End If
                        Next
                        If bRtn = False Then
                            PO_ErrMsg = strMyItemNm & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.KAZEI_SIRCD = strValue

                    Case CInt(MyId.TANA_HOU)   ' 棚卸評価法
                        ' Only the numeric text of LastSir or ZaikoTnk is accepted; a single-item
                        ' product is later required to use ZaikoTnk.
                        If strValue <> CStr(genmTanaHou.LastSir) _
                                And strValue <> CStr(genmTanaHou.ZaikoTnk) Then
                            PO_ErrMsg = "棚卸評価法" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & genmTanaHou.LastSir & ", " & genmTanaHou.ZaikoTnk & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        '数値で変換（セット）
                        PO_Struct.TANA_HOU = CType(CInt(strValue), genmTanaHou)


                    Case CInt(MyId.GENKA_HOU)   ' 原価計算方法
                        ' Accepts the literal digits 0 and 1 and casts them to genmGenkaHou.
                        If strValue <> "0" _
                                And strValue <> "1" Then
                            PO_ErrMsg = "販売原価計算法" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & 0 & ", " & 1 & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        '数値で変換（セット）
                        PO_Struct.GENKA_HOU = CType(CInt(strValue), genmGenkaHou)


                    Case CInt(MyId.JISYA_TASYA_FL)  ' 自社他社フラグ
                        ' Only the numeric text of Jisya or Tasya is accepted; Tasya is later
                        ' refused together with stock control set to required.
                        If strValue <> CStr(genmJisyaTasyaFl.Jisya) _
                                And strValue <> CStr(genmJisyaTasyaFl.Tasya) Then
                            PO_ErrMsg = "Wレンタル" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & genmJisyaTasyaFl.Jisya & ", " & genmJisyaTasyaFl.Tasya & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        PO_Struct.JISYA_TASYA_FL = CType(CInt(strValue), genmJisyaTasyaFl)


                    Case CInt(MyId.HOSYO_NISSU)   ' 保証日数
                        strMyItemNm = "保証日数" & " (" & (i + 1).ToString & "列目)  "
                        ' IsNumeric accepts decimals, the range test uses CDec and CInt rounds to
                        ' even: "6.5" stores 6, "7.5" stores 8, "99.4" stores 99 and "99.6" is
                        ' rejected. Month-prorated product types are limited to 27 later on.
                        If Not IsNumeric(strValue) Then
                            PO_ErrMsg = strMyItemNm & "が数値ではありません     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        If CDec(strValue) < 0 Or CDec(strValue) > 99 Then
                            PO_ErrMsg = strMyItemNm & "が範囲外(0～" & 99 & ")です     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        '数値で変換（セット）
                        PO_Struct.HOSYO_NISSU = CInt(strValue)

                    Case CInt(MyId.IDLE_VALID_FL)   ' 遊休時有効フラグ
                        If strValue <> CStr(genmIdleValidKbn.Valid) _
                                And strValue <> CStr(genmIdleValidKbn.InValid) Then
                            PO_ErrMsg = "遊休有効区分" & " (" & (i + 1).ToString & "列目)  " _
                                & "に " & genmIdleValidKbn.Valid & ", " & genmIdleValidKbn.InValid & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        PO_Struct.IDLE_VALID_FL = CType(CInt(strValue), genmIdleValidKbn)


                    Case CInt(MyId.SEIBI_NISSU)     ' 整備日数
                        strMyItemNm = "標準整備日数" & " (" & (i + 1).ToString & "列目)  "

                        ' Same rules as the guarantee days: numeric, 0 to 99, then rounded by
                        ' CInt.
                        If Not IsNumeric(strValue) Then
                            PO_ErrMsg = strMyItemNm & "が数値ではありません     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        If CDec(strValue) < 0 Or CDec(strValue) > 99 Then
                            PO_ErrMsg = strMyItemNm & "が範囲外(0～" & 99 & ")です     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        PO_Struct.SEIBI_NISSU = CInt(strValue)

                    Case CInt(MyId.HGEN_TNK_NUKI), _
                            CInt(MyId.HSIR_TNK_NUKI), _
                            CInt(MyId.HURI_TNK_NUKI), _
                            CInt(MyId.URI_TNK1_NUKI), _
                            CInt(MyId.URI_TNK2_NUKI), _
                            CInt(MyId.URI_TNK3_NUKI), _
                            CInt(MyId.URI_TNK4_NUKI), _
                            CInt(MyId.HGEN_TNK_NUKI_KIHON), _
                            CInt(MyId.HURI_TNK_NUKI_KIHON), _
                            CInt(MyId.URI_TNK1_NUKI_KIHON), _
                            CInt(MyId.URI_TNK2_NUKI_KIHON), _
                            CInt(MyId.URI_TNK3_NUKI_KIHON), _
                            CInt(MyId.URI_TNK4_NUKI_KIHON), _
                            CInt(MyId.HGEN_TNK_NUKI_RENT), _
                            CInt(MyId.HURI_TNK_NUKI_RENT), _
                            CInt(MyId.URI_TNK1_NUKI_RENT), _
                            CInt(MyId.URI_TNK2_NUKI_RENT), _
                            CInt(MyId.URI_TNK3_NUKI_RENT), _
                            CInt(MyId.URI_TNK4_NUKI_RENT), _
                            CInt(MyId.HGEN_TNK_NUKI_HI), _
                            CInt(MyId.HURI_TNK_NUKI_HI), _
                            CInt(MyId.URI_TNK1_NUKI_HI), _
                            CInt(MyId.URI_TNK2_NUKI_HI), _
                            CInt(MyId.URI_TNK3_NUKI_HI), _
                            CInt(MyId.URI_TNK4_NUKI_HI), _
                            CInt(MyId.HGEN_TNK_NUKI_TUKI), _
                            CInt(MyId.HURI_TNK_NUKI_TUKI), _
                            CInt(MyId.URI_TNK1_NUKI_TUKI), _
                            CInt(MyId.URI_TNK2_NUKI_TUKI), _
                            CInt(MyId.URI_TNK3_NUKI_TUKI), _
                            CInt(MyId.URI_TNK4_NUKI_TUKI), _
                            CInt(MyId.MESSON_GEN_TNK_NUKI), _
                            CInt(MyId.MESSON_TNK_NUKI), _
                            CInt(MyId.ZAIKO_TNK_NUKI) ' 税抜価格

                        ' This first Select only builds the label for messages; the value is
                        ' validated once below and stored by the second Select.
                        Select Case m_arrID.Item(i)
                            Case CInt(MyId.HGEN_TNK_NUKI)
                                strMyItemNm = "[販売]標準原価単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.HSIR_TNK_NUKI)
                                strMyItemNm = "[販売]標準仕入単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.HURI_TNK_NUKI)
                                strMyItemNm = "[販売]標準売上単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK1_NUKI)
                                strMyItemNm = "[販売]売上単価１(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK2_NUKI)
                                strMyItemNm = "[販売]売上単価２(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK3_NUKI)
                                strMyItemNm = "[販売]売上単価３(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK4_NUKI)
                                strMyItemNm = "[販売]売上単価４(税抜)" & "  (" & (i + 1).ToString & "列目)  "

                            Case CInt(MyId.HGEN_TNK_NUKI_KIHON)
                                strMyItemNm = "[基本]基本料原価単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.HURI_TNK_NUKI_KIHON)
                                strMyItemNm = "[基本]基本料単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK1_NUKI_KIHON)
                                strMyItemNm = "[基本]売上単価１(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK2_NUKI_KIHON)
                                strMyItemNm = "[基本]売上単価２(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK3_NUKI_KIHON)
                                strMyItemNm = "[基本]売上単価３(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK4_NUKI_KIHON)
                                strMyItemNm = "[基本]売上単価４(税抜)" & "  (" & (i + 1).ToString & "列目)  "

                            Case CInt(MyId.HGEN_TNK_NUKI_RENT)
                                strMyItemNm = "[ﾚﾝﾀﾙ_一括]標準原価単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.HURI_TNK_NUKI_RENT)
                                strMyItemNm = "[ﾚﾝﾀﾙ_一括]標準売上単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK1_NUKI_RENT)
                                strMyItemNm = "[ﾚﾝﾀﾙ_一括]売上単価１(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK2_NUKI_RENT)
                                strMyItemNm = "[ﾚﾝﾀﾙ_一括]売上単価２(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK3_NUKI_RENT)
                                strMyItemNm = "[ﾚﾝﾀﾙ_一括]売上単価３(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK4_NUKI_RENT)
                                strMyItemNm = "[ﾚﾝﾀﾙ_一括]売上単価４(税抜)" & "  (" & (i + 1).ToString & "列目)  "

                            Case CInt(MyId.HGEN_TNK_NUKI_HI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_日]標準原価単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.HURI_TNK_NUKI_HI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_日]標準売上単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK1_NUKI_HI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_日]売上単価１(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK2_NUKI_HI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_日]売上単価２(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK3_NUKI_HI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_日]売上単価３(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK4_NUKI_HI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_日]売上単価４(税抜)" & "  (" & (i + 1).ToString & "列目)  "

                            Case CInt(MyId.HGEN_TNK_NUKI_TUKI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_月]標準原価単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.HURI_TNK_NUKI_TUKI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_月]標準売上単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK1_NUKI_TUKI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_月]売上単価１(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK2_NUKI_TUKI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_月]売上単価２(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK3_NUKI_TUKI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_月]売上単価３(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.URI_TNK4_NUKI_TUKI)
                                strMyItemNm = "[ﾚﾝﾀﾙ_月]売上単価４(税抜)" & "  (" & (i + 1).ToString & "列目)  "

                            Case CInt(MyId.MESSON_GEN_TNK_NUKI)
                                strMyItemNm = "滅失原単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.MESSON_TNK_NUKI)
                                strMyItemNm = "滅失単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case CInt(MyId.ZAIKO_TNK_NUKI)
                                strMyItemNm = "在庫単価(税抜)" & "  (" & (i + 1).ToString & "列目)  "
                            Case Else
                                PO_ErrMsg = "システムエラー（項目割り振り）"
                                GoTo Exit_Function
                        End Select

                        If Not IsNumeric(strValue) Then
                            PO_ErrMsg = strMyItemNm & "が数値ではありません     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        ' Decimal fractions are kept: "1500.5" stores 1500.5, while "-1" and
                        ' "1000000000" are rejected.
                        If CDec(strValue) < 0 Or CDec(strValue) > 999999999D Then
                            PO_ErrMsg = strMyItemNm & "が範囲外(0～" & 999999999D _
                                & ")です     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        ' Stores the Decimal into the field that matches the ID.
                        Select Case m_arrID.Item(i)
                            Case CInt(MyId.HGEN_TNK_NUKI)
                                PO_Struct.HGEN_TNK_NUKI = CDec(strValue)
                            Case CInt(MyId.HSIR_TNK_NUKI)
                                PO_Struct.HSIR_TNK_NUKI = CDec(strValue)
                            Case CInt(MyId.HURI_TNK_NUKI)
                                PO_Struct.HURI_TNK_NUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK1_NUKI)
                                PO_Struct.URI_TNK1_NUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK2_NUKI)
                                PO_Struct.URI_TNK2_NUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK3_NUKI)
                                PO_Struct.URI_TNK3_NUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK4_NUKI)
                                PO_Struct.URI_TNK4_NUKI = CDec(strValue)

                            Case CInt(MyId.HGEN_TNK_NUKI_KIHON)
                                PO_Struct.HGEN_TNK_NUKI_KIHON = CDec(strValue)
                            Case CInt(MyId.HURI_TNK_NUKI_KIHON)
                                PO_Struct.HURI_TNK_NUKI_KIHON = CDec(strValue)
                            Case CInt(MyId.URI_TNK1_NUKI_KIHON)
                                PO_Struct.URI_TNK1_NUKI_KIHON = CDec(strValue)
                            Case CInt(MyId.URI_TNK2_NUKI_KIHON)
                                PO_Struct.URI_TNK2_NUKI_KIHON = CDec(strValue)
                            Case CInt(MyId.URI_TNK3_NUKI_KIHON)
                                PO_Struct.URI_TNK3_NUKI_KIHON = CDec(strValue)
                            Case CInt(MyId.URI_TNK4_NUKI_KIHON)
                                PO_Struct.URI_TNK4_NUKI_KIHON = CDec(strValue)

                            Case CInt(MyId.HGEN_TNK_NUKI_RENT)
                                PO_Struct.HGEN_TNK_NUKI_RENT = CDec(strValue)
                            Case CInt(MyId.HURI_TNK_NUKI_RENT)
                                PO_Struct.HURI_TNK_NUKI_RENT = CDec(strValue)
                            Case CInt(MyId.URI_TNK1_NUKI_RENT)
                                PO_Struct.URI_TNK1_NUKI_RENT = CDec(strValue)
                            Case CInt(MyId.URI_TNK2_NUKI_RENT)
                                PO_Struct.URI_TNK2_NUKI_RENT = CDec(strValue)
                            Case CInt(MyId.URI_TNK3_NUKI_RENT)
                                PO_Struct.URI_TNK3_NUKI_RENT = CDec(strValue)
                            Case CInt(MyId.URI_TNK4_NUKI_RENT)
                                PO_Struct.URI_TNK4_NUKI_RENT = CDec(strValue)

                            Case CInt(MyId.HGEN_TNK_NUKI_HI)
                                PO_Struct.HGEN_TNK_NUKI_HI = CDec(strValue)
                            Case CInt(MyId.HURI_TNK_NUKI_HI)
                                PO_Struct.HURI_TNK_NUKI_HI = CDec(strValue)
                            Case CInt(MyId.URI_TNK1_NUKI_HI)
                                PO_Struct.URI_TNK1_NUKI_HI = CDec(strValue)
                            Case CInt(MyId.URI_TNK2_NUKI_HI)
                                PO_Struct.URI_TNK2_NUKI_HI = CDec(strValue)
                            Case CInt(MyId.URI_TNK3_NUKI_HI)
                                PO_Struct.URI_TNK3_NUKI_HI = CDec(strValue)
                            Case CInt(MyId.URI_TNK4_NUKI_HI)
                                PO_Struct.URI_TNK4_NUKI_HI = CDec(strValue)

                            Case CInt(MyId.HGEN_TNK_NUKI_TUKI)
                                PO_Struct.HGEN_TNK_NUKI_TUKI = CDec(strValue)
                            Case CInt(MyId.HURI_TNK_NUKI_TUKI)
                                PO_Struct.HURI_TNK_NUKI_TUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK1_NUKI_TUKI)
                                PO_Struct.URI_TNK1_NUKI_TUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK2_NUKI_TUKI)
                                PO_Struct.URI_TNK2_NUKI_TUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK3_NUKI_TUKI)
                                PO_Struct.URI_TNK3_NUKI_TUKI = CDec(strValue)
                            Case CInt(MyId.URI_TNK4_NUKI_TUKI)
                                PO_Struct.URI_TNK4_NUKI_TUKI = CDec(strValue)

                            Case CInt(MyId.MESSON_GEN_TNK_NUKI)
                                PO_Struct.MESSON_GEN_TNK_NUKI = CDec(strValue)
                            Case CInt(MyId.MESSON_TNK_NUKI)
                                PO_Struct.MESSON_TNK_NUKI = CDec(strValue)
                            Case CInt(MyId.ZAIKO_TNK_NUKI)
                                PO_Struct.ZAIKO_TNK_NUKI = CDec(strValue)
                            Case Else
                                PO_ErrMsg = "システムエラー（項目割り振り）"
                                GoTo Exit_Function
                        End Select


                    Case CInt(MyId.TANI_NM)   ' 単位名
                        ' Optional; apostrophes become ’ and the text is cut to 4.
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 4, "L", False)
                        PO_Struct.TANI_NM = strValue

                    Case CInt(MyId.TOKSK_CD)
                        ' Blank is stored as blank; otherwise the value must equal a trimmed code
                        ' in m_lstToksk. The supplier item below follows the same rule against
                        ' m_lstSirsk.
                        If strValue <> "" Then
                            bRtn = False
                            For intCnt As Integer = 0 To m_lstToksk.Count - 1
                                If m_lstToksk(intCnt).CD.Trim = strValue Then
                                    bRtn = True
                                    Exit For
                                End If
                            Next
                            If bRtn = False Then
                                PO_ErrMsg = "得意先ｺｰﾄﾞ" & "  (" & (i + 1).ToString & "列目)  " _
                                    & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                                GoTo Exit_Function
                            End If
                        End If
                        PO_Struct.TOKSK_CD = strValue

                    Case CInt(MyId.SIRSK_CD)
                        If strValue <> "" Then
                            bRtn = False
                            For intCnt As Integer = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk(intCnt).CD.Trim = strValue Then
                                    bRtn = True
                                    Exit For
                                End If
                            Next
                            If bRtn = False Then
                                PO_ErrMsg = "仕入先ｺｰﾄﾞ" & "  (" & (i + 1).ToString & "列目)  " _
                                    & "に未登録のコードが指定されています" & "  " & "   値 = " & strValue
                                GoTo Exit_Function
                            End If
                        End If
                        PO_Struct.SIRSK_CD = strValue

                    Case CInt(MyId.TANI_JUR)   ' 単位重量
                        strMyItemNm = "単位重量" & "  (" & (i + 1).ToString & "列目)  "
                        If Not IsNumeric(strValue) Then
                            PO_ErrMsg = strMyItemNm & "が数値ではありません     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        ' Any numeric value from 0 to 9999999 is accepted, decimals included.
                        If CDec(strValue) < 0 _
                                Or CDec(strValue) > 9999999D _
                                Then
                            PO_ErrMsg = strMyItemNm & "が範囲外です(指定可能範囲　0～" & 9999999D & ")     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        PO_Struct.TANI_JUR = CDec(strValue)

                    Case CInt(MyId.KAKERITU_YOUHI)  ' 掛率要否　必要->Need 不要->NotNeed
                        ' Same exact-word rule as stock control, mapped to genmKakerituYouhi.
                        If strValue <> "不要" And strValue <> "必要" Then
                            PO_ErrMsg = "掛率使用要否" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に「不要」「必要」以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        '文字で変換
                        If strValue = "必要" Then
                            PO_Struct.KAKERITU_YOUHI = genmKakerituYouhi.Need
                        Else
                            PO_Struct.KAKERITU_YOUHI = genmKakerituYouhi.NotNeed
                        End If

                    Case CInt(MyId.KNG_HSU_FL)
                        ' Only the numeric text of the three rounding members is accepted.
                        If strValue <> CStr(genmKngHsuFl.Kirisute) _
                                And strValue <> CStr(genmKngHsuFl.Kiriage) _
                                And strValue <> CStr(genmKngHsuFl.Sisyagonyu) Then
                            PO_ErrMsg = "金額端数区分" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & genmKngHsuFl.Kirisute & ", " & genmKngHsuFl.Kiriage & ", " & genmKngHsuFl.Sisyagonyu & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        PO_Struct.KNG_HSU_FL = CType(CInt(strValue), genmKngHsuFl)

                    Case CInt(MyId.GAZO_PATH)
                        ' Apostrophes become ’ and the text is cut to 500 by Com06_StrCut; the
                        ' comment item below follows the same rule.
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 500, "L", False)
                        PO_Struct.GAZO_PATH = strValue
                    Case CInt(MyId.COMMENT)
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 500, "L", False)
                        PO_Struct.COMMENT = strValue

                    Case CInt(MyId.NOUHIN_PRIN_FL)
                        ' Accepts 0 or 1 and stores the number through a genmSiyoKbn cast.
                        If strValue <> "1" _
                                And strValue <> "0" Then
                            PO_ErrMsg = "伝票印刷区分" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & 1 & ", " & 0 & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.NOUHIN_PRIN_FL = CType(CInt(strValue), genmSiyoKbn)

                    Case CInt(MyId.SIYO_KBN)   ' 使用区分
                        ' Only the numeric text of the two genmSiyoKbn members is accepted.
                        If strValue <> CStr(genmSiyoKbn.Siyou_Siyousi) _
                                And strValue <> CStr(genmSiyoKbn.Siyou_SiyouSaki) Then
                            PO_ErrMsg = "使用区分" & "  (" & (i + 1).ToString & "列目)  " _
                                & "に " & genmSiyoKbn.Siyou_Siyousi & ", " & genmSiyoKbn.Siyou_SiyouSaki & " 以外の値が指定されています" _
                                & "     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        PO_Struct.SIYO_KBN = CType(CInt(strValue), genmSiyoKbn)

                    Case CInt(MyId.HIN_CD_ACCESSORY_1) To CInt(MyId.HIN_CD_ACCESSORY_10)    ' 付属品商品コード
                        ' Label number from the ID, e.g. ID 81 gives 81 - 79 + 1 = 3.
                        strMyItemNm = "付属品　商品ｺｰﾄﾞ " & (m_arrID.Item(i) - MyId.HIN_CD_ACCESSORY_1 + 1).ToString _
                            & "(" & (i + 1).ToString & "列目)  "

                        If strValue <> "" Then
                            ' Compares with PO_Struct.CD, which holds this line's code only when
                            ' the code column comes earlier in m_arrID.
                            If PO_Struct.CD.Trim = strValue Then
                                PO_ErrMsg = strMyItemNm & "  (" & (i + 1).ToString & "列目)  " _
                                    & "と付属品設定先の商品コードが同じです" _
                                    & "     " & "値 = " & strValue
                                GoTo Exit_Function
                            End If
                            bRtn = False
                            ' Searches the list loaded before the row loop, so a code added by an
                            ' earlier line of the same file is reported as unregistered. A blank
                            ' value skips the checks and stores a blank accessory code.
                            For intCnt As Integer = 0 To m_lstHin.Count - 1
                                If m_lstHin(intCnt).CD.Trim = strValue Then
                                    bRtn = True
                                    Exit For
                                End If
                            Next
                            If bRtn = False Then
                                PO_ErrMsg = strMyItemNm & "  (" & (i + 1).ToString & "列目)  に未登録の商品コードが指定されています" _
                                    & "     " & "値 = " & strValue
                                GoTo Exit_Function
                            End If
                        End If

                        Select Case m_arrID.Item(i)
                            Case CInt(MyId.HIN_CD_ACCESSORY_1)
                                PO_Struct.HIN_CD_ACCESSORY_1 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_2)
                                PO_Struct.HIN_CD_ACCESSORY_2 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_3)
                                PO_Struct.HIN_CD_ACCESSORY_3 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_4)
                                PO_Struct.HIN_CD_ACCESSORY_4 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_5)
                                PO_Struct.HIN_CD_ACCESSORY_5 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_6)
                                PO_Struct.HIN_CD_ACCESSORY_6 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_7)
                                PO_Struct.HIN_CD_ACCESSORY_7 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_8)
                                PO_Struct.HIN_CD_ACCESSORY_8 = strValue
                            Case CInt(MyId.HIN_CD_ACCESSORY_9)
                                PO_Struct.HIN_CD_ACCESSORY_9 = strValue
                            ' The outer range limits this Select to the ten accessory IDs, so Case
                            ' Else can only be ACCESSORY_10.
                            Case Else '10
                                PO_Struct.HIN_CD_ACCESSORY_10 = strValue
                        End Select


                    Case CInt(MyId.SUR_ACCESSORY_1) To CInt(MyId.SUR_ACCESSORY_10)    ' 付属品 数量
                        strMyItemNm = "付属品　数量 " & (m_arrID.Item(i) - MyId.SUR_ACCESSORY_1 + 1).ToString _
                            & "(" & (i + 1).ToString & "列目)  "
                        ' Quantities are checked on their own, with no link to whether the
                        ' matching accessory code is set.
                        If Not IsNumeric(strValue) Then
                            PO_ErrMsg = strMyItemNm & "が数値ではありません     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If
                        If CDec(strValue) < 0 _
                                Or CDec(strValue) > 9999999D _
                                Then
                            PO_ErrMsg = strMyItemNm & "が範囲外(0～" & 9999999D & ")です     " & "値 = " & strValue
                            GoTo Exit_Function
                        End If

                        Select Case m_arrID.Item(i)
                            Case CInt(MyId.SUR_ACCESSORY_1)
                                PO_Struct.SUR_ACCESSORY_1 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_2)
                                PO_Struct.SUR_ACCESSORY_2 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_3)
                                PO_Struct.SUR_ACCESSORY_3 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_4)
                                PO_Struct.SUR_ACCESSORY_4 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_5)
                                PO_Struct.SUR_ACCESSORY_5 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_6)
                                PO_Struct.SUR_ACCESSORY_6 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_7)
                                PO_Struct.SUR_ACCESSORY_7 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_8)
                                PO_Struct.SUR_ACCESSORY_8 = CDec(strValue)
                            Case CInt(MyId.SUR_ACCESSORY_9)
                                PO_Struct.SUR_ACCESSORY_9 = CDec(strValue)
                            Case Else '10
                                PO_Struct.SUR_ACCESSORY_10 = CDec(strValue)
                        End Select

                    Case CInt(MyId.BIKOU)
                        ' Apostrophes become ’ and each note is cut to 40.
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 40, "L", False)
                        PO_Struct.BIKOU = strValue

                    Case CInt(MyId.BIKOU2)
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 40, "L", False)
                        PO_Struct.BIKOU2 = strValue
                    Case CInt(MyId.BIKOU3)
                        strValue = strValue.Replace("'", "’")
                        '桁制限
                        strValue = Com06_StrCut(strValue, 40, "L", False)
                        PO_Struct.BIKOU3 = strValue


                    ' Any ID this Select does not handle, including ListEnd, rejects the line.
                    Case Else
                        'エラーしてOK
                        PO_ErrMsg = "指定された項目IDが定義されていません"
                        GoTo Exit_Function
                End Select
            Next
            '商品Cd重複チェックはIDチェック内で実施済み

            '商品分類コード２є商品分類コード１
            If PO_Struct.HIN_BNR_CD2.Trim <> "" _
                                    AndAlso FK02_Search_HinBnr2(PO_Struct.HIN_BNR_CD1, PO_Struct.HIN_BNR_CD2, False) <> C_NORMAL Then
                '商品分類マスタファイルサーチ
                FK02_Search_HinBnr1(PO_Struct.HIN_BNR_CD1, False)
                ' Reached when level 2 is set and FK02_Search_HinBnr2 does not return C_NORMAL for
                ' the level-1/level-2 pair. The level-1 search just above fills gusrFK02_HinBnr,
                ' whose BNR_NM is copied for the message.
                Dim strHIN_BNR1_BNR_NM As String
                strHIN_BNR1_BNR_NM = gusrFK02_HinBnr.BNR_NM
                PO_ErrMsg = gstrHIN_BNR2 & " [" & PO_Struct.HIN_BNR_CD2 & "] は " _
                        & gstrHIN_BNR1 & " [" & PO_Struct.HIN_BNR_CD1 & " " & strHIN_BNR1_BNR_NM & "] に属していません"
                GoTo Exit_Function
            End If

            '商品分類コード３є商品分類コード２є商品分類コード１
            If PO_Struct.HIN_BNR_CD3.Trim <> "" _
                                    AndAlso FK02_Search_HinBnr3(PO_Struct.HIN_BNR_CD1, _
                                                           PO_Struct.HIN_BNR_CD2, _
                                                           PO_Struct.HIN_BNR_CD3, False) <> C_NORMAL Then
                '商品分類マスタファイルサーチ
                FK02_Search_HinBnr1(PO_Struct.HIN_BNR_CD1, False)
                ' The level-1 name must be copied before the level-2 search below, because that
                ' search overwrites gusrFK02_HinBnr.
                Dim strHIN_BNR1_BNR_NM As String
                strHIN_BNR1_BNR_NM = gusrFK02_HinBnr.BNR_NM
                FK02_Search_HinBnr2(PO_Struct.HIN_BNR_CD1, _
                               PO_Struct.HIN_BNR_CD2, False)
                Dim strHIN_BNR2_BNR_NM As String
                strHIN_BNR2_BNR_NM = gusrFK02_HinBnr.BNR_NM
                PO_ErrMsg = gstrHIN_BNR3 & " [" & PO_Struct.HIN_BNR_CD3 & "] は " & vbCrLf _
                        & gstrHIN_BNR1 & " [" & PO_Struct.HIN_BNR_CD1 & " " & strHIN_BNR1_BNR_NM & "] " _
                        & gstrHIN_BNR2 & " [" & PO_Struct.HIN_BNR_CD2 & " " & strHIN_BNR2_BNR_NM & "] に属していません"
                GoTo Exit_Function
            End If


            '単品管理する商品の場合、棚卸評価法=在庫単価のみ
            If PO_Struct.TANPIN_FL = True Then
                ' Uses the final values, including defaults and loaded values, so turning
                ' single-item control on also requires TANA_HOU to be ZaikoTnk in the file or in
                ' the stored record.
                If PO_Struct.TANA_HOU <> genmTanaHou.ZaikoTnk Then
                    PO_ErrMsg = "単品管理する商品は棚卸評価法＝在庫単価のみ指定可能です"
                    GoTo Exit_Function
                End If
            End If

            'Wレンタル品として使用する（Wレンタルフラグ=1）商品の場合、在庫管理出来ない
            If PO_Struct.JISYA_TASYA_FL = genmJisyaTasyaFl.Tasya AndAlso _
                PO_Struct.ZAIKO_YOUHI = genmZaikoYouhi.Need Then
                ' Applies to the final combination of values, e.g. Tasya from the file with stock
                ' control Need loaded from the stored record is also rejected.
                PO_ErrMsg = "Wレンタル品として使用する（Wレンタルフラグ=1）商品は在庫管理できません。" _
                        & "在庫管理＝不要を設定してください"
                GoTo Exit_Function
            End If

            '在庫管理しない商品は単品管理できない
            If PO_Struct.ZAIKO_YOUHI = genmZaikoYouhi.NotNeed AndAlso _
                PO_Struct.TANPIN_FL = True Then
                ' Together with the rule above, single-item control needs stock control set to
                ' required.
                PO_ErrMsg = "在庫管理しない商品は単品管理できません。" _
                        & "在庫管理＝必要を設定するか、単品管理＝0（しない）を設定してください"
                GoTo Exit_Function
            End If


            ' With the payable option off, or for a normal product, all nine accounting fields are
            ' cleared, so values given in the file for them are dropped without an error.
            If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari OrElse PO_Struct.SYOKEIHI_FL = 0 Then
                '入力項目不要
                PO_Struct.BUGYO_KARI_KMK = ""
                PO_Struct.BUGYO_KARI_HJO_FL = 0
                PO_Struct.BUGYO_KARI_HJO = ""

                PO_Struct.DAIJIN_KARI_KMK = ""
                PO_Struct.DAIJIN_KARI_HJO_FL = 0
                PO_Struct.DAIJIN_KARI_HJO = ""

                PO_Struct.YAYOI_KARI_KMK = ""
                PO_Struct.YAYOI_KARI_HJO_FL = 0
                PO_Struct.YAYOI_KARI_HJO = ""

            ElseIf gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                '未払い有の場合

                If PO_Struct.SYOKEIHI_FL = 1 Then
                    '情報必須チェック　会計ソフト毎に確認要
                    If (gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i AndAlso PO_Struct.BUGYO_KARI_KMK.Trim = "") OrElse _
                        (gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin AndAlso PO_Struct.DAIJIN_KARI_KMK.Trim = "") OrElse _
                        (gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi AndAlso PO_Struct.YAYOI_KARI_KMK.Trim = "") Then
                        ' Only the configured package's debit account is required: with Yayoi
                        ' configured a blank BUGYO_KARI_KMK is fine, but a blank YAYOI_KARI_KMK
                        ' rejects the line.
                        PO_ErrMsg = "諸経費商品（諸経費区分＝１）の場合、借方科目を必ず指定してください"
                        GoTo Exit_Function
                    End If

                Else
                    ' Reached when SYOKEIHI_FL is nonzero but not 1, which the file itself cannot
                    ' supply since it accepts only 0 and 1; the three debit accounts are cleared.
                    PO_Struct.BUGYO_KARI_KMK = ""
                    PO_Struct.DAIJIN_KARI_KMK = ""
                    PO_Struct.YAYOI_KARI_KMK = ""
                End If
                '補助フラグを対象ソフトにコピー
                Select Case gunyKAIKEI_SOFT
                    ' Copies the sub-account flag between package fields exactly as written: Bugyo
                    ' and Daijin copy into the Yayoi flag, and Yayoi copies into the Bugyo flag.
                    Case genmKaikeiSoft.Bugyo_i
                        PO_Struct.YAYOI_KARI_HJO_FL = PO_Struct.BUGYO_KARI_HJO_FL
                    Case genmKaikeiSoft.Daijin
                        PO_Struct.YAYOI_KARI_HJO_FL = PO_Struct.DAIJIN_KARI_HJO_FL
                    Case genmKaikeiSoft.Yayoi
                        PO_Struct.BUGYO_KARI_HJO_FL = PO_Struct.YAYOI_KARI_HJO_FL
                End Select

                ' A sub-account flag of 1 requires a non-blank sub-account, checked only for the
                ' configured package.
                If (gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i AndAlso PO_Struct.BUGYO_KARI_HJO_FL = 1 AndAlso PO_Struct.BUGYO_KARI_HJO.Trim = "") OrElse _
                    (gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin AndAlso PO_Struct.DAIJIN_KARI_HJO_FL = 1 AndAlso PO_Struct.DAIJIN_KARI_HJO.Trim = "") OrElse _
                    (gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi AndAlso PO_Struct.YAYOI_KARI_HJO_FL = 1 AndAlso PO_Struct.YAYOI_KARI_HJO.Trim = "") Then
                    '補助科目使用フラグ１なら補助科目必須
                    PO_ErrMsg = "補助使用ﾌﾗｸﾞ=1の場合、補助科目を必ず指定してください"
                    GoTo Exit_Function
                ElseIf (gunyKAIKEI_SOFT = genmKaikeiSoft.Bugyo_i AndAlso PO_Struct.BUGYO_KARI_HJO_FL = 0) OrElse _
                    (gunyKAIKEI_SOFT = genmKaikeiSoft.Daijin AndAlso PO_Struct.DAIJIN_KARI_HJO_FL = 0) OrElse _
                    (gunyKAIKEI_SOFT = genmKaikeiSoft.Yayoi AndAlso PO_Struct.YAYOI_KARI_HJO_FL = 0) Then
                    ' When the configured package's flag is 0, the sub-accounts of all three
                    ' packages are cleared, not only its own.
                    PO_Struct.BUGYO_KARI_HJO = ""
                    PO_Struct.DAIJIN_KARI_HJO = ""
                    PO_Struct.YAYOI_KARI_HJO = ""
                End If
            End If

            '■Clsのエラーチェックを移行 2012/6/25 始
            '1.商品種別による保証日数CD差し過ぎチェック
            Dim iSyuBunBnr As genmHinSyuBnr
            ' Finds the product type by trimmed code and stops at the first match. For the
            ' month-prorated class, guarantee days above 27 fail (28 is rejected, 27 passes); with
            ' an empty list the loop does nothing and no limit is applied.
            For intCntHS As Integer = 0 To m_lstHinSyu.Count - 1
                If m_lstHinSyu.Item(intCntHS).CD.Trim = PO_Struct.HIN_SYU_CD Then
                    iSyuBunBnr = m_lstHinSyu.Item(intCntHS).HIN_SYU_BNR
                    If iSyuBunBnr = genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                        If PO_Struct.HOSYO_NISSU > 27 Then
                            '月極日割の場合は上限あり
                            PO_ErrMsg = "商品種別が月極日割の場合、保証日数には 0～" & 27 & "のみ指定可能です"
                            GoTo Exit_Function
                        End If
                    End If
                    Exit For
                End If
            Next

            ' Clears any message left by lookup calls in the successful path before returning.
            PO_ErrMsg = ""
            ' An existing product gets only a new update date and input user, so its registration
            ' date keeps the loaded value.
            If m_existMyRec = True Then

                '親キー部
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False) '更新日付

                '項目部
                PO_Struct.INPMAN = gstrInpMan '入力者    

            Else
                '親キー部
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)   '更新日付
                ' A new product gets registration and update dates from two separate server-time
                ' calls.
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)   '登録日付

                '項目部
                PO_Struct.INPMAN = gstrInpMan '入力者    

            End If

            Result = C_NORMAL


        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrame As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & stkFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & stkFrame.GetMethod().Name
        End Try

Exit_Function:
        Return Result
    End Function

    ''' <summary>
    ''' Chooses FncInsert or FncUpdate from m_existMyRec, which the CheckDataLine call for the same
    ''' line has just set, so nothing may run between the two calls that checks another code.
    ''' Returns C_NORMAL or C_CONTROL_ERR with PO_ErrMsg set.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M52_Hin.gtypHin, ByRef PO_ErrMsg As String) As Integer

        Dim Result As Integer = C_CONTROL_ERR
        Try
            PO_ErrMsg = ""

            '追加
            If m_existMyRec = False Then

                '戻り値
                If m_clsHin.FncInsert(PI_Struct, False, PO_ErrMsg) < C_NORMAL Then
                    GoTo Exit_Function
                End If
                ' The counters count successful calls only and are not lowered when Import_Hin
                ' later rolls back.
                m_insCnt = m_insCnt + 1
            Else
                '更新

                '戻り値
                If m_clsHin.FncUpdate(PI_Struct, False, PO_ErrMsg) < C_NORMAL Then
                    GoTo Exit_Function
                End If
                m_updCnt = m_updCnt + 1
            End If

            Result = C_NORMAL

        Catch ex As Exception
            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrame As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & stkFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & stkFrame.GetMethod().Name

        End Try

Exit_Function:
        Return Result
    End Function

    '-------------------------------------------------------------------------------
    '	 画面上リストビューにデータマスタの項目セット
    '
    '	[Arguments]
    '	   PO_ListView     ：項目セット先　ディティールをchange
    '      PO_ErrMsg       ：エラーメッセージ
    '
    '	[Returns]
    '		0：正常
    '		0以外：エラー終了
    '-------------------------------------------------------------------------------
    Public Function SetListHinItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer

        ' Returns C_CONTROL_ERR with a message when PO_ListView is Nothing, otherwise C_NORMAL
        ' after the list is rebuilt.
        Dim Result As Integer = C_CONTROL_ERR

        Dim lstItem As ListViewItem

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo Exit_Function
            End If

            ' Cleared first so calling this again rebuilds the list instead of adding duplicates.
            PO_ListView.Items.Clear()

            ' Visits every ID from 0 to ListEnd - 1 (102) in enum order, so the list shows items
            ' in MyId order.
            For intI As Integer = 0 To MyId.ListEnd - 1
                lstItem = New ListViewItem

                Select Case intI
                    Case MyId.HIN_CD
                        'インポート必須項目のため単一判断
                        Continue For

                    Case MyId.HIN_KM
                        lstItem.Text = "商品カナ名"
                        ' Name items assign the tooltip outright while most others append with +=;
                        ' either way the text starts with a line break.
                        lstItem.ToolTipText = vbCrLf & 40 _
                            & " ﾊﾞｲﾄまで"

                    Case MyId.HIN_NM
                        lstItem.Text = "品名"
                        lstItem.ToolTipText = vbCrLf & 40 _
                            & " ﾊﾞｲﾄまで"

                    Case MyId.HIN_RM
                        lstItem.Text = "商品略名"
                        lstItem.ToolTipText = vbCrLf & 20 _
                            & " ﾊﾞｲﾄまで"

                    Case MyId.JIGYOU_CD
                        lstItem.Text = "事業所コード"
                        lstItem.ToolTipText += vbCrLf & "事業所マスタに登録済みのコードを指定"

                    Case MyId.HIN_BNR_CD1, MyId.HIN_BNR_CD2, MyId.HIN_BNR_CD3
                        ' Label and master number from the ID, e.g. HIN_BNR_CD2 (6) gives 6 - 5 +
                        ' 1 = 2.
                        lstItem.Text = "商品分類コード" & (intI - MyId.HIN_BNR_CD1 + 1).ToString
                        lstItem.ToolTipText += vbCrLf & "商品分類マスタ" & (intI - MyId.HIN_BNR_CD1 + 1).ToString _
                            & "に登録済みのコードを指定"

                    Case MyId.SEIBI_BNR_CD
                        lstItem.Text = "整備分類コード"
                        lstItem.ToolTipText += vbCrLf & "整備分類マスタに登録済みのコードを指定"

                    Case MyId.HIN_SYU_CD
                        lstItem.Text = "商品種別"
                        lstItem.ToolTipText += vbCrLf & "商品種別マスタに登録済みのコードを指定"

                    Case MyId.KIZAI_FL
                        lstItem.Text = "機材タイプ"
                        lstItem.ToolTipText += vbCrLf & "数字を指定。　0:仮設資材・その他 1:車両"

                    Case MyId.ZAIKO_YOUHI
                        lstItem.Text = "在庫管理要否"
                        lstItem.ToolTipText += vbCrLf & "「不要」か「必要」のいずれかを指定"

                    Case MyId.TANPIN_FL
                        lstItem.Text = "単品管理"
                        lstItem.ToolTipText += vbCrLf & "数字を指定。　0:しない 1:する"

                    Case MyId.SYOKEIHI_FL
                        ' The expense-class item is offered only when the payable option is Ari,
                        ' the same setting that makes CheckDataLine keep accounting fields.
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari Then
                            Continue For
                        End If
                        lstItem.Text = "諸経費区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "　0:通常商品　1:諸経費商品"

                    Case MyId.BUGYO_KARI_KMK, _
                            MyId.BUGYO_KARI_HJO_FL, _
                            MyId.BUGYO_KARI_HJO     ' 奉行借方科目
                        ' An accounting group is offered only when the payable option is Ari and
                        ' the configured package matches, so at most one of the three groups is
                        ' listed.
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari _
                                OrElse gunyKAIKEI_SOFT <> genmKaikeiSoft.Bugyo_i Then
                            Continue For
                        End If
                        Select Case intI
                            Case MyId.BUGYO_KARI_KMK     ' 奉行借方科目
                                lstItem.Text = "奉行_借方科目"
                                lstItem.ToolTipText += vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                lstItem.ToolTipText += vbCrLf & "諸経費商品（諸経費区分＝１）のみ指定有効"
                                lstItem.ToolTipText += vbCrLf & "諸経費商品（諸経費区分＝１）の場合指定必須"

                            Case MyId.BUGYO_KARI_HJO_FL     ' 奉行借方補助使用フラグ
                                lstItem.Text = "奉行_借方補助使用ﾌﾗｸﾞ"
                                lstItem.ToolTipText += vbCrLf & "数字を指定"
                                lstItem.ToolTipText += vbCrLf & "　0:使用しない　1:使用する"

                            Case MyId.BUGYO_KARI_HJO     ' 奉行借方補助
                                lstItem.Text = "奉行_借方補助"
                                lstItem.ToolTipText += vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                lstItem.ToolTipText += vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                lstItem.ToolTipText += vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"

                        End Select

                    Case MyId.DAIJIN_KARI_KMK, _
                            MyId.DAIJIN_KARI_HJO_FL, _
                            MyId.DAIJIN_KARI_HJO     '　大臣借方科目
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari _
                                OrElse gunyKAIKEI_SOFT <> genmKaikeiSoft.Daijin Then
                            Continue For
                        End If
                        Select Case intI
                            Case MyId.DAIJIN_KARI_KMK     ' 大臣借方科目
                                lstItem.Text = "大臣_借方科目"
                                lstItem.ToolTipText += vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                lstItem.ToolTipText += vbCrLf & "諸経費商品（諸経費区分＝１）のみ指定有効"
                                lstItem.ToolTipText += vbCrLf & "諸経費商品（諸経費区分＝１）の場合指定必須"

                            Case MyId.DAIJIN_KARI_HJO_FL     ' 大臣借方補助使用フラグ
                                lstItem.Text = "大臣_借方補助使用ﾌﾗｸﾞ"
                                lstItem.ToolTipText += vbCrLf & "数字を指定"
                                lstItem.ToolTipText += vbCrLf & "　0:使用しない　1:使用する"

                            Case MyId.DAIJIN_KARI_HJO     ' 大臣借方補助
                                lstItem.Text = "大臣_借方補助"
                                lstItem.ToolTipText += vbCrLf & "半角文字のみ。" & 4 & "ﾊﾞｲﾄまで"
                                lstItem.ToolTipText += vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                lstItem.ToolTipText += vbCrLf & "奉行_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"

                        End Select
                    Case MyId.YAYOI_KARI_KMK, _
                            MyId.YAYOI_KARI_HJO_FL, _
                            MyId.YAYOI_KARI_HJO     '　  弥生借方科目
                        If gunyMIHARAI_OPTION <> genmMiharaiOption.Ari _
                                OrElse gunyKAIKEI_SOFT <> genmKaikeiSoft.Yayoi Then
                            Continue For
                        End If
                        Select Case intI
                            Case MyId.YAYOI_KARI_KMK     ' 弥生借方科目
                                lstItem.Text = "弥生_借方科目"
                                lstItem.ToolTipText += vbCrLf & 24 & "ﾊﾞｲﾄまで"
                                lstItem.ToolTipText += vbCrLf & "諸経費商品（諸経費区分＝１）のみ指定有効"
                                lstItem.ToolTipText += vbCrLf & "諸経費商品（諸経費区分＝１）の場合指定必須"
                            Case MyId.YAYOI_KARI_HJO_FL     ' 弥生借方補助使用フラグ
                                lstItem.Text = "弥生_借方補助使用ﾌﾗｸﾞ"
                                lstItem.ToolTipText += vbCrLf & "数字を指定"
                                lstItem.ToolTipText += vbCrLf & "　0:使用しない　1:使用する"
                            Case MyId.YAYOI_KARI_HJO     ' 弥生借方補助
                                lstItem.Text = "弥生_借方補助"
                                lstItem.ToolTipText += vbCrLf & 24 & "ﾊﾞｲﾄまで"
                                lstItem.ToolTipText += vbCrLf & "弥生_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合のみ有効"
                                lstItem.ToolTipText += vbCrLf & "弥生_借方補助使用ﾌﾗｸﾞを使用する（＝１）場合は指定必須"
                        End Select

                    Case MyId.HIN_KBN1, _
                            MyId.HIN_KBN2, _
                            MyId.HIN_KBN3, _
                            MyId.HIN_KBN4, _
                            MyId.HIN_KBN5
                        lstItem.Text = "商品区分" & (intI - MyId.HIN_KBN1 + 1).ToString
                        lstItem.ToolTipText += vbCrLf & "半角1文字のみ"

                    Case MyId.KAZEI_URICD
                        lstItem.Text = "課税区分売上コード"
                        lstItem.ToolTipText += vbCrLf & "登録済みの課税区分コードを指定"
                        lstItem.ToolTipText += vbCrLf & "A2:課税売上　A9:非課税売上"

                    Case MyId.KAZEI_SIRCD
                        lstItem.Text = "課税区分仕入コード"
                        lstItem.ToolTipText += vbCrLf & "登録済みの課税区分コードを指定"
                        lstItem.ToolTipText += vbCrLf & "Q2:課税仕入　Q9:非課税仕入"

                    Case MyId.TANA_HOU
                        lstItem.Text = "棚卸評価法"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "1:最終仕入　3:在庫単価"

                    Case MyId.GENKA_HOU
                        lstItem.Text = "販売原価計算法"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "0:標準原価　1:最終仕入"

                    Case MyId.JISYA_TASYA_FL
                        lstItem.Text = "Wレンタルフラグ"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "0:Wレンタルではない　1:Wレンタル"

                    Case MyId.HOSYO_NISSU
                        lstItem.Text = "保証日数"
                        lstItem.ToolTipText += vbCrLf & "保証日数を指定"
                        lstItem.ToolTipText += vbCrLf & "範囲（0～" & 99 _
                            & "）"
                        ' States the same 27-day limit that CheckDataLine applies to
                        ' month-prorated product types.
                        lstItem.ToolTipText += vbCrLf & "（商品種別が月極日割のみ　0～" & 27 _
                            & "）"

                    Case MyId.IDLE_VALID_FL
                        lstItem.Text = "遊休有効区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "0:有効　1:無効"

                    Case MyId.SEIBI_NISSU
                        lstItem.Text = "標準整備日数"
                        lstItem.ToolTipText += vbCrLf & "標準整備日数を指定"
                        lstItem.ToolTipText += vbCrLf & "範囲（0～" & 99 _
                            & "）"

                    Case MyId.HGEN_TNK_NUKI, _
                            MyId.HSIR_TNK_NUKI, _
                            MyId.HURI_TNK_NUKI, _
                            MyId.URI_TNK1_NUKI, _
                            MyId.URI_TNK2_NUKI, _
                            MyId.URI_TNK3_NUKI, _
                            MyId.URI_TNK4_NUKI, _
                            MyId.HGEN_TNK_NUKI_KIHON, _
                            MyId.HURI_TNK_NUKI_KIHON, _
                            MyId.URI_TNK1_NUKI_KIHON, _
                            MyId.URI_TNK2_NUKI_KIHON, _
                            MyId.URI_TNK3_NUKI_KIHON, _
                            MyId.URI_TNK4_NUKI_KIHON, _
                            MyId.HGEN_TNK_NUKI_RENT, _
                            MyId.HURI_TNK_NUKI_RENT, _
                            MyId.URI_TNK1_NUKI_RENT, _
                            MyId.URI_TNK2_NUKI_RENT, _
                            MyId.URI_TNK3_NUKI_RENT, _
                            MyId.URI_TNK4_NUKI_RENT, _
                            MyId.HGEN_TNK_NUKI_HI, _
                            MyId.HURI_TNK_NUKI_HI, _
                            MyId.URI_TNK1_NUKI_HI, _
                            MyId.URI_TNK2_NUKI_HI, _
                            MyId.URI_TNK3_NUKI_HI, _
                            MyId.URI_TNK4_NUKI_HI, _
                            MyId.HGEN_TNK_NUKI_TUKI, _
                            MyId.HURI_TNK_NUKI_TUKI, _
                            MyId.URI_TNK1_NUKI_TUKI, _
                            MyId.URI_TNK2_NUKI_TUKI, _
                            MyId.URI_TNK3_NUKI_TUKI, _
                            MyId.URI_TNK4_NUKI_TUKI, _
                            MyId.MESSON_GEN_TNK_NUKI, _
                            MyId.MESSON_TNK_NUKI, _
                            MyId.ZAIKO_TNK_NUKI ' 税抜価格
                        Select Case intI
                            Case MyId.HGEN_TNK_NUKI
                                lstItem.Text = "[販売]標準原価単価(税抜)"
                            Case MyId.HSIR_TNK_NUKI
                                lstItem.Text = "[販売]標準仕入単価(税抜)"
                            Case MyId.HURI_TNK_NUKI
                                lstItem.Text = "[販売]標準売上単価(税抜)"
                            Case MyId.URI_TNK1_NUKI
                                lstItem.Text = "[販売]売上単価１(税抜)"
                            Case MyId.URI_TNK2_NUKI
                                lstItem.Text = "[販売]売上単価２(税抜)"
                            Case MyId.URI_TNK3_NUKI
                                lstItem.Text = "[販売]売上単価３(税抜)"
                            Case MyId.URI_TNK4_NUKI
                                lstItem.Text = "[販売]売上単価４(税抜)"

                            Case MyId.HGEN_TNK_NUKI_KIHON
                                lstItem.Text = "[基本]基本料原価単価(税抜)"
                            Case MyId.HURI_TNK_NUKI_KIHON
                                lstItem.Text = "[基本]基本料単価(税抜)"
                            Case MyId.URI_TNK1_NUKI_KIHON
                                lstItem.Text = "[基本]売上単価１(税抜)"
                            Case MyId.URI_TNK2_NUKI_KIHON
                                lstItem.Text = "[基本]売上単価２(税抜)"
                            Case MyId.URI_TNK3_NUKI_KIHON
                                lstItem.Text = "[基本]売上単価３(税抜)"
                            Case MyId.URI_TNK4_NUKI_KIHON
                                lstItem.Text = "[基本]売上単価４(税抜)"

                            Case MyId.HGEN_TNK_NUKI_RENT
                                lstItem.Text = "[ﾚﾝﾀﾙ_一括]標準原価単価(税抜)"
                            Case MyId.HURI_TNK_NUKI_RENT
                                lstItem.Text = "[ﾚﾝﾀﾙ_一括]標準売上単価(税抜)"
                            Case MyId.URI_TNK1_NUKI_RENT
                                lstItem.Text = "[ﾚﾝﾀﾙ_一括]売上単価１(税抜)"
                            Case MyId.URI_TNK2_NUKI_RENT
                                lstItem.Text = "[ﾚﾝﾀﾙ_一括]売上単価２(税抜)"
                            Case MyId.URI_TNK3_NUKI_RENT
                                lstItem.Text = "[ﾚﾝﾀﾙ_一括]売上単価３(税抜)"
                            Case MyId.URI_TNK4_NUKI_RENT
                                lstItem.Text = "[ﾚﾝﾀﾙ_一括]売上単価４(税抜)"

                            Case MyId.HGEN_TNK_NUKI_HI
                                lstItem.Text = "[ﾚﾝﾀﾙ_日]標準原価単価(税抜)"
                            Case MyId.HURI_TNK_NUKI_HI
                                lstItem.Text = "[ﾚﾝﾀﾙ_日]標準売上単価(税抜)"
                            Case MyId.URI_TNK1_NUKI_HI
                                lstItem.Text = "[ﾚﾝﾀﾙ_日]売上単価１(税抜)"
                            Case MyId.URI_TNK2_NUKI_HI
                                lstItem.Text = "[ﾚﾝﾀﾙ_日]売上単価２(税抜)"
                            Case MyId.URI_TNK3_NUKI_HI
                                lstItem.Text = "[ﾚﾝﾀﾙ_日]売上単価３(税抜)"
                            Case MyId.URI_TNK4_NUKI_HI
                                lstItem.Text = "[ﾚﾝﾀﾙ_日]売上単価４(税抜)"

                            Case MyId.HGEN_TNK_NUKI_TUKI
                                lstItem.Text = "[ﾚﾝﾀﾙ_月]標準原価単価(税抜)"
                            Case MyId.HURI_TNK_NUKI_TUKI
                                lstItem.Text = "[ﾚﾝﾀﾙ_月]標準売上単価(税抜)"
                            Case MyId.URI_TNK1_NUKI_TUKI
                                lstItem.Text = "[ﾚﾝﾀﾙ_月]売上単価１(税抜)"
                            Case MyId.URI_TNK2_NUKI_TUKI
                                lstItem.Text = "[ﾚﾝﾀﾙ_月]売上単価２(税抜)"
                            Case MyId.URI_TNK3_NUKI_TUKI
                                lstItem.Text = "[ﾚﾝﾀﾙ_月]売上単価３(税抜)"
                            Case MyId.URI_TNK4_NUKI_TUKI
                                lstItem.Text = "[ﾚﾝﾀﾙ_月]売上単価４(税抜)"

                            Case MyId.MESSON_GEN_TNK_NUKI
                                lstItem.Text = "滅失原単価(税抜)"
                            Case MyId.MESSON_TNK_NUKI
                                lstItem.Text = "滅失単価(税抜)"
                            Case MyId.ZAIKO_TNK_NUKI
                                lstItem.Text = "在庫単価(税抜)"
                        End Select

                        ' The numeric hint is appended after the label is chosen, giving all 34
                        ' price items the same 0 to 999999999 range used in CheckDataLine.
                        lstItem.ToolTipText += vbCrLf & "数値を指定"
                        lstItem.ToolTipText += vbCrLf & "0～" & 999999999D

                    Case MyId.TANI_NM
                        lstItem.Text = "単位"
                        '桁数出力
                        lstItem.ToolTipText = vbCrLf & 4 & " ﾊﾞｲﾄまで"

                    Case MyId.TOKSK_CD
                        lstItem.Text = "得意先コード"
                        lstItem.ToolTipText += vbCrLf & "得意先マスタに登録済みのコードを指定"

                    Case MyId.SIRSK_CD
                        lstItem.Text = "仕入先コード"
                        lstItem.ToolTipText += vbCrLf & "仕入先マスタに登録済みのコードを指定"

                    Case MyId.TANI_JUR
                        lstItem.Text = "単位重量"
                        lstItem.ToolTipText += vbCrLf & "数値を指定"
                        lstItem.ToolTipText += vbCrLf & "0～" & 9999999D

                    Case MyId.KAKERITU_YOUHI
                        lstItem.Text = "掛率使用要否"
                        lstItem.ToolTipText += vbCrLf & "「不要」か「必要」のいずれかを指定"

                    Case MyId.KNG_HSU_FL
                        lstItem.Text = "金額端数区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "0:切捨 1:切上 2:四捨五入"

                    Case MyId.GAZO_PATH
                        lstItem.Text = "画像パス"
                        ' 500 / 2 is floating-point division, shown as 250 in the tooltip.
                        lstItem.ToolTipText += vbCrLf & 500 _
                            & "ﾊﾞｲﾄ（全角" & 500 / 2 & "文字）まで"

                    Case MyId.COMMENT
                        lstItem.Text = "コメント"
                        lstItem.ToolTipText += vbCrLf & 500 _
                            & "ﾊﾞｲﾄ（全角" & 500 / 2 & "文字）まで"

                    Case MyId.NOUHIN_PRIN_FL
                        lstItem.Text = "伝票印刷区分"
                        lstItem.ToolTipText += vbCrLf & "0=印刷しない 1=する"

                    Case MyId.HIN_CD_ACCESSORY_1 To MyId.HIN_CD_ACCESSORY_10
                        lstItem.Text = "付属品　商品ｺｰﾄﾞ" & (intI - MyId.HIN_CD_ACCESSORY_1 + 1).ToString
                        lstItem.ToolTipText += vbCrLf & "商品マスタに登録済みのコードを指定"

                    Case MyId.SUR_ACCESSORY_1 To MyId.SUR_ACCESSORY_10
                        lstItem.Text = "付属品　数量" & (intI - MyId.SUR_ACCESSORY_1 + 1).ToString
                        lstItem.ToolTipText += vbCrLf & "数値を指定"
                        lstItem.ToolTipText += vbCrLf & "0～" & 9999999D

                    Case MyId.SIYO_KBN
                        lstItem.Text = "使用区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & "0:使用しない　1:使用する"

                    Case MyId.BIKOU
                        lstItem.Text = "備考"
                        lstItem.ToolTipText += vbCrLf & 40 & " ﾊﾞｲﾄまで"
                    Case MyId.BIKOU2
                        lstItem.Text = "備考2"
                        lstItem.ToolTipText += vbCrLf & 40 & " ﾊﾞｲﾄまで"
                    Case MyId.BIKOU3
                        lstItem.Text = "備考3"
                        lstItem.ToolTipText += vbCrLf & 40 & " ﾊﾞｲﾄまで"
                End Select

                ' The tag holds the MyId value, so a chosen item can be mapped back to the ID that
                ' CheckDataLine switches on.
                lstItem.Tag = intI

                ' Items skipped with Continue For never reach this point; this check also drops
                ' any ID that no Case gave a label.
                If lstItem.Text.Trim <> "" Then
                    PO_ListView.Items.Add(lstItem)
                End If
            Next

            Result = C_NORMAL

        Catch ex As Exception

            Dim stkTrace As New System.Diagnostics.StackTrace()
            Dim stkFrame As System.Diagnostics.StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & stkFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & stkFrame.GetMethod().Name
        End Try

Exit_Function:
        Return Result

    End Function

End Module
