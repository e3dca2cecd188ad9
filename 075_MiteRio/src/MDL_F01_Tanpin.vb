''' <summary>
''' Imports single-item records from a tab- or comma-separated text file into the database through
''' CLS_M57_Tanpin, and fills a ListView with the column items a user can choose for the import.
''' Import_Tanpin checks rights and reads every line, then loads the product, warehouse and office
''' lists through GetMasterList_NeedAlways and GetOtherMaster. Inside one transaction it runs
''' CheckDataLine and Kousin on each data line, and commits only if every line succeeds.
''' CheckDataLine maps each field to an item by its position in m_arrID, validates it against the
''' loaded lists and sets m_existMyRec. Kousin then reads m_existMyRec to choose insert or update,
''' so the two must run in that order for the same line. The module-level master objects and lists
''' are shared state: they are filled before the loop and read by every row check.
''' </summary>
Module MDL_F01_Tanpin

    ''' <summary>
    ''' Program id passed to FK01_GetKengen; the rights returned for it decide whether the import
    ''' may run.
    ''' </summary>
    Private Const C_PG_ID As String = "M57"

    ''' <summary>
    ''' Master-access objects built on gcnnMain. m_clsTanpin makes the lock, read, insert and update
    ''' calls for each row, and the others fill the lists below.
    ''' </summary>
    Private m_clsTanpin As CLS_M57_Tanpin = Nothing
    Private m_clsHin As CLS_M52_Hin = Nothing
    Private m_clsJigyou As CLS_M20_Jigyou = Nothing
    Private m_clsSouko As CLS_M50_Souko = Nothing

    ''' <summary>
    ''' Code lists loaded before the row loop. CheckDataLine searches them linearly by trimmed CD to
    ''' confirm that a product, warehouse or office code exists.
    ''' </summary>
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)
    Private m_lstJigyou As New List(Of CLS_M20_Jigyou.gtypJigyou)
    Private m_lstSouko As New List(Of CLS_M50_Souko.gtypSouko)

    ''' <summary>
    ''' Set by CheckDataLine for the current row when the KANRI_NO item is processed, and True when
    ''' the record already exists. CheckDataLine's post-loop checks read it, and so does Kousin to
    ''' choose update over insert.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' Warehouse code of the importing user's office, filled by GetOtherMaster. CheckDataLine uses
    ''' it for new records whose warehouse column is empty.
    ''' </summary>
    Private m_initSoukoCd As String

    ''' <summary>
    ''' Item ids for the import columns. Each entry of m_arrID is matched against these values to
    ''' say what a column holds. SetListTanpinItem walks 0 to ListEnd - 1 to build the selectable
    ''' items, so an item needs a value below ListEnd and a case in both methods.
    ''' </summary>
    Private Enum MyId As Integer
        HIN_CD = 0
        KANRI_NO = 1
        ST_KAZN_YMD = 2
        SOUKO_CD = 3
        ZAIKO_KIN = 4
        SYUTOKU_YMD = 5
        SYUTOKU_KIN = 6
        TAIYO_NENSU = 7
        JOKYAKU_YMD = 8
        MAKER_NM = 9
        MODEL_NM = 10
        SERIAL_NO = 11
        SHOP_NM = 12
        SYOZOKU_JIGYOU_CD = 13
        CAR_SYU_FL = 14
        CAR_KEI_FL = 15
        CAR_LISENCE_NO = 16
        CAR_NAME = 17
        CAR_COLOR = 18
        COMMENT = 19
        ListEnd = 20
    End Enum

    ''' <summary>
    ''' 単品マスタインポート
    ''' </summary>
    ''' <param name="PI_FilePath">インポートするファイルパス</param>
    ''' <param name="PI_IdLineNo">項目名の行数（この行数分を読み飛ばす）</param>
    ''' <param name="PO_ErrMsg">ERRの場合、set</param>
    ''' <returns>0=OK,-255=ERR</returns>
    ''' <remarks>PI_IdLineNo行目（0開始）～</remarks>
    Public Function Import_Tanpin(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 until every step succeeds. Each GoTo Exit_Sub leaves it at -255, which the
        ' Finally block takes as the signal to roll back.
        Dim FNC_RTN As Integer = -255
        ' Assigning Nothing to an Integer gives 0 until FK01_GetKengen fills it.
        Dim WW_KENGEN As Integer = Nothing
        Dim WW_Tran As Boolean = False

        Try

            PO_ErrMsg = ""

            ' The insert and update counters are reset for each run; Kousin adds one for each row
            ' written.
            m_insCnt = 0
            m_updCnt = 0

            '権限{0:なし, 1:あり}
            If FK01.FK01_GetKengen(C_PG_ID, gstrInpMan, WW_KENGEN, PO_ErrMsg) < 0 Then
                ' A negative return from the rights lookup ends the import, with its message
                ' passed on as is.
                GoTo Exit_Sub
            ElseIf Not (FK01.FK01_Kengen_CanAdd(WW_KENGEN) And FK01.FK01_Kengen_CanEdit(WW_KENGEN)) Then
                PO_ErrMsg = "単品登録の追加、変更権限がありません"
                GoTo Exit_Sub
            End If

            '*******************************
            'Path指定チェック
            '*******************************
            If PI_FilePath = "" Then
                PO_ErrMsg = "単品マスタインポートのファイルパスが指定されていません"
                GoTo Exit_Sub
            End If
            ' The progress form is set up before the file is read, so the user can already cancel
            ' while the masters load.
            m_frmSyori.SetBarValue(1, 0, 0)

            '******************************************************************************
            '*対象ファイルデータ取得
            '******************************************************************************
            Dim WW_CData() As String
            ' m_txtCharactorCode 0 reads the file as code page 932 (Shift_JIS) and any other value
            ' as 65001 (UTF-8). ReadAllLines loads the whole file before any row is checked.
            If m_txtCharactorCode = 0 Then
                WW_CData = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                WW_CData = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            ' DoEvents lets the progress form handle a click on its cancel button, so
            ' CancelClicked is checked right after. A cancel at this point happens before any
            ' database write.
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Sub
            End If


            '******************************************************************************
            '*必要マスタ取得
            '******************************************************************************
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
                GoTo Exit_Sub
            End If

            ' Runs after GetMasterList_NeedAlways and reloads the product list, plus the warehouse
            ' and office lists when their columns are selected. It also sets m_initSoukoCd, which
            ' the row checks need for new records.
            If GetOtherMaster(PO_ErrMsg) <> 0 Then
                GoTo Exit_Sub
            End If

            'ﾊﾟｰｾﾝﾃｰｼﾞ表示設定
            m_frmSyori.SetBarValue(WW_CData.Length, 0, 0)

            ' One transaction covers all rows, so a failure or cancel on any row also discards the
            ' rows already written in this run.
            If gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo Exit_Sub
            End If
            ' Set only after BeginTrans succeeds, so the Finally block never rolls back a
            ' transaction that was not opened.
            WW_Tran = True

            For ii As Integer = PI_IdLineNo To WW_CData.Length - 1
                Dim udtTanpin As New CLS_M57_Tanpin.gtypTanpin

                ' udtTanpin is a new structure for each line; CheckDataLine fills it and decides
                ' whether the line becomes an insert or an update.
                If CheckDataLine(WW_CData(ii), udtTanpin, PO_ErrMsg) <> 0 Then
                    ' Prefixes the 1-based file line number (ii + 1) so the user can find the bad
                    ' row. Processing stops at the first bad row.
                    PO_ErrMsg = CStr(ii + 1) & "行目" & vbCrLf & PO_ErrMsg
                    GoTo Exit_Sub
                End If

                ' Must follow CheckDataLine for the same row, because Kousin relies on the
                ' m_existMyRec value set there.
                If Kousin(udtTanpin, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(ii + 1) & "行目" & vbCrLf & PO_ErrMsg
                    GoTo Exit_Sub
                End If

                ' Cancel is checked after each written row. The transaction is still open at that
                ' point, so cancelling discards every row of this run.
                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Sub
                End If

            Next

            'コミット
            gcnnMain.Commit()
            ' Cleared after Commit so the Finally block does not try to roll back a committed
            ' transaction.
            WW_Tran = False

            FNC_RTN = 0
' Every error path jumps here inside the Try and skips FNC_RTN = 0, so the Finally block sees the
' failure.
Exit_Sub:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this
            ' function rather than the place the exception was thrown.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        Finally
            ' Rolls back on any non-zero result, whether it comes from a failed check, a cancel or
            ' an exception.
            If FNC_RTN <> 0 Then
                If WW_Tran = True Then
                    gcnnMain.RollBack()
                    WW_Tran = False
                End If
            End If
        End Try

        Return FNC_RTN
    End Function
    ''' <summary>
    ''' 必要マスタ取得
    ''' </summary>
    ''' <param name="PO_ErrMsg">ERRの場合、set</param>
    ''' <returns>0=OK,-255=ERR</returns>
    ''' <remarks></remarks>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        ' Loads in order the Tanpin object and then the product, warehouse and office lists,
        ' checking for cancel after each step. A failed load returns -255 with the message set by
        ' the loader.
        Dim FNC_RTN As Integer = -255

        Try

            PO_ErrMsg = ""

            'ﾊﾟｰｾﾝﾃｰｼﾞ表示設定
            m_frmSyori.SetBarValue(6, 0, 0)

            ' Constructed only here. CheckDataLine and Kousin use this instance for every row, so
            ' this method must run before the row loop.
            m_clsTanpin = New CLS_M57_Tanpin(gcnnMain)   '単品クラス

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Sub
            End If

            ' A negative return from a loader means failure, and its PO_ErrMsg is passed on
            ' unchanged.
            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                GoTo Exit_Sub
            Else
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Sub
                End If
            End If

            m_clsSouko = New CLS_M50_Souko(gcnnMain)
            If m_clsSouko.GetSouko(m_lstSouko, PO_ErrMsg) < 0 Then
                GoTo Exit_Sub
            Else
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Sub
                End If
            End If


            m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)
            If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then
                GoTo Exit_Sub
            Else
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Sub
                End If
            End If

            FNC_RTN = 0
Exit_Sub:
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try

        Return FNC_RTN
    End Function
    ''' <summary>
    ''' 運用設定から初期倉庫コードを取得
    ''' </summary>
    ''' <param name="PO_ErrMsg">ERRの場合、set</param>
    ''' <returns>0=OK,-255=ERR</returns>
    ''' <remarks></remarks>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        ' Loads the lists that depend on the chosen columns, plus the default warehouse. It runs
        ' after GetMasterList_NeedAlways and assigns new instances over the objects created there.
        Dim FNC_RTN As Integer = -255
        Dim WW_LOOP As Integer

        Try

            PO_ErrMsg = ""

            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                GoTo Exit_Sub
            End If


            ' Walks the selected item ids. Only a selected SOUKO_CD or SYOZOKU_JIGYOU_CD column
            ' triggers another load; every other id does nothing here.
            For WW_LOOP = 0 To m_arrID.Count - 1
                Select Case m_arrID(WW_LOOP)
                    ' A selected warehouse column reloads the warehouse list through a new
                    ' CLS_M50_Souko instance.
                    Case CType(MyId.SOUKO_CD, Integer)
                        m_clsSouko = New CLS_M50_Souko(gcnnMain)
                        If m_clsSouko.GetSouko(m_lstSouko, PO_ErrMsg) < 0 Then
                            GoTo Exit_Sub
                        End If

                    ' A selected office column reloads the office list through a new
                    ' CLS_M20_Jigyou instance.
                    Case CType(MyId.SYOZOKU_JIGYOU_CD, Integer)
                        m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then
                            GoTo Exit_Sub
                        End If

                    Case Else
                        '処理なし

                End Select
            Next

            'インポートユーザーが所属する事業所の倉庫コードを取得
            FK02.FK02_Search_Jigyou(gstrInpJigyou, False)
            ' The office of gstrInpJigyou is searched through FK02_Search_Jigyou, and its SOUKO_CD
            ' is then read from gusrFK02_Jigyou.
            m_initSoukoCd = gusrFK02_Jigyou.SOUKO_CD

            FNC_RTN = 0
Exit_Sub:
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try

        Return FNC_RTN
    End Function
    ''' <summary>
    ''' CSVの１行を構造体に移行
    ''' </summary>
    ''' <param name="PI_Line">CSVの１行</param>
    ''' <param name="PO_Struct">CSVの内容を移行する構造体</param>
    ''' <param name="PO_ErrMsg">ERRの場合、set</param>
    ''' <returns>0=OK,-255=ERR</returns>
    ''' <remarks></remarks>
    Private Function CheckDataLine(ByVal PI_Line As String, ByRef PO_Struct As CLS_M57_Tanpin.gtypTanpin, ByRef PO_ErrMsg As String) As Integer
        Dim WW_RTN As Integer
        Dim FNC_RTN As Integer = -255
        Dim WW_PrevItem As String
        Dim WW_Wk() As String = Nothing
        Dim WW_FormatedVal As String
        ' Shift_JIS encoding used to count bytes for the KANRI_NO limit, regardless of the
        ' encoding the file was read with.
        Dim WW_Sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim WW_Exists As Boolean

        Try

            PO_ErrMsg = ""

            ' Each row starts from an initialized structure, so no value carries over from the
            ' previous row. ST_KAZN_YMD then gets the operating start date, so it has a value even
            ' when that column is not selected.
            PO_Struct.Initialize()


            '在庫登録日初期値は運用設定から
            PO_Struct.ST_KAZN_YMD = FK01.gunyZAIKO_KAISI_YMD


            ' m_txtSeparator 0 splits on tab and any other value on comma. The split ignores
            ' quotes, so a separator inside a quoted field starts a new field.
            If m_txtSeparator = 0 Then
                WW_Wk = PI_Line.Split(ControlChars.Tab)
            Else
                WW_Wk = PI_Line.Split(",")
            End If

            ' Fields are matched to items by position, field ii to m_arrID(ii). Example: with 5
            ' selected items, a line of 4 fields is rejected, and a line of 6 fields has its sixth
            ' field ignored.
            If WW_Wk.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo Exit_Sub
            End If


            For ii As Integer = 0 To m_arrID.Count - 1
                '個人情報保護対応で項目をダブルクォートで囲う（項目内にダブルクォート、コンマなどの禁則文字は入れないこと）
                WW_Wk(ii) = WW_Wk(ii).Trim

                ' Removes at most one leading and one trailing double quote, each independently.
                ' Example: "ABC" becomes ABC, AB" becomes AB, and a lone " becomes empty.
                WW_FormatedVal = WW_Wk(ii).Trim
                If WW_FormatedVal <> "" Then
                    If WW_FormatedVal.Substring(0, 1) = """" Then
                        WW_FormatedVal = WW_FormatedVal.Substring(1)
                    End If
                    ' The empty check protects Substring when removing the leading quote has
                    ' already emptied a one-character value.
                    If WW_FormatedVal <> "" AndAlso WW_FormatedVal.Substring(WW_FormatedVal.Length - 1, 1) = """" Then
                        WW_FormatedVal = WW_FormatedVal.Substring(0, WW_FormatedVal.Length - 1)
                    End If
                End If

                ' Each item has its own rules. Required items reject an empty value, and optional
                ' ones accept it and store it as empty.
                Select Case m_arrID(ii)
                    '--------------------------------------------------------------------------------------
                    Case CType(MyId.HIN_CD, Integer)
                        WW_PrevItem = "商品コード" & "(" & CStr(ii + 1) & "列目)  "
                        '必須
                        If WW_FormatedVal = "" Then
                            PO_ErrMsg = WW_PrevItem & "が指定されていません"
                            GoTo Exit_Sub
                        End If
                        'FK
                        WW_Exists = False
                        ' Compares the trimmed list code with the field and stops at the first
                        ' match; no match means the product code is not registered.
                        For ii2 As Integer = 0 To m_lstHin.Count - 1
                            If m_lstHin(ii2).CD.Trim = WW_FormatedVal Then
                                WW_Exists = True

                                ' KIZAI_FL from the product decides whether the vehicle columns
                                ' below are applied. Cars start with Normal for CAR_SYU_FL and
                                ' CAR_KEI_FL, which their own columns may replace; all other items
                                ' get None.
                                PO_Struct.KIZAI_FL = m_lstHin(ii2).KIZAI_FL
                                If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                                    PO_Struct.CAR_SYU_FL = genmCarSyuFl.Normal
                                    PO_Struct.CAR_KEI_FL = genmCarKeiFl.Normal
                                Else
                                    PO_Struct.CAR_SYU_FL = genmCarSyuFl.None
                                    PO_Struct.CAR_KEI_FL = genmCarKeiFl.None
                                End If

                                Exit For
                            End If
                        Next
                        If WW_Exists = False Then
                            PO_ErrMsg = "商品コード" & "  " & "(" & CStr(ii + 1) & "列目)  に未登録のコードが指定されています" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '
                        PO_Struct.HIN_CD = WW_FormatedVal


                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.KANRI_NO, Integer)
                        ' The item label comes from gstrKIKAKU_TITLE, so messages show whatever
                        ' text that holds.
                        WW_PrevItem = gstrKIKAKU_TITLE & "(" & CStr(ii + 1) & "列目)  "
                        '必須
                        If WW_FormatedVal = "" Then
                            PO_ErrMsg = WW_PrevItem & "が指定されていません"
                            GoTo Exit_Sub
                        End If
                        'NG文字チェック
                        If WW_FormatedVal.IndexOf("'") >= 0 Then
                            PO_ErrMsg = WW_PrevItem & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        'BYTEチェック 20
                        If WW_Sjis.GetByteCount(WW_FormatedVal) > 20 Then
                            ' Bytes are counted in Shift_JIS, where half-width characters count 1
                            ' and full-width characters 2. So 10 full-width characters (20 bytes)
                            ' pass, and 11 (22 bytes) fail.
                            PO_ErrMsg = WW_PrevItem & "が" & 20 & "ﾊﾞｲﾄを超えています" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '
                        PO_Struct.KANRI_NO = WW_FormatedVal

                        ' Reset here for each row, so this lookup decides whether the row inserts
                        ' or updates.
                        m_existMyRec = False
                        ' The lookup uses PO_Struct as filled so far, so the HIN_CD item must come
                        ' before KANRI_NO in m_arrID for the key to be complete. A return of 0
                        ' means the record exists and -150 is taken as not found, which makes the
                        ' row an insert. Any other value aborts the row.
                        WW_RTN = m_clsTanpin.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                        If WW_RTN = 0 Then
                            m_existMyRec = True
                            ' For an existing record, PO_Struct is filled from the database. Items
                            ' later in the column order overwrite those values, and items not in
                            ' the file keep what was loaded.
                            WW_RTN = m_clsTanpin.GetOneTanpin(PO_Struct.HIN_CD, PO_Struct.KANRI_NO, PO_Struct, PO_ErrMsg)
                            If WW_RTN < 0 Then
                                GoTo Exit_Sub
                            End If
                        Else
                            If WW_RTN = -150 Then
                                m_existMyRec = False
                            Else
                                GoTo Exit_Sub
                            End If
                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.ST_KAZN_YMD, Integer)
                        WW_PrevItem = "在庫登録日" & " (" & CStr(ii + 1) & "列目)  "
                        '任意
                        If WW_FormatedVal <> "" Then
                            '日付
                            If Com06.Com06_CheckYmd(WW_FormatedVal) <> 0 Then
                                PO_ErrMsg = WW_PrevItem & "が正しい日付ではありません" & "     " & "値 = " & WW_FormatedVal
                                GoTo Exit_Sub
                            End If
                        End If
                        '
                        If WW_FormatedVal = "" OrElse WW_FormatedVal < FK01.gunyZAIKO_KAISI_YMD Then
                            ' Dates are compared as strings, which orders equal-length yyyyMMdd
                            ' values like dates. Example: with a start date of 20200401, 20190315
                            ' sorts lower and is replaced by 20200401, while 20210101 is kept.
                            PO_Struct.ST_KAZN_YMD = FK01.gunyZAIKO_KAISI_YMD
                        Else
                            PO_Struct.ST_KAZN_YMD = WW_FormatedVal
                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.SOUKO_CD, Integer)
                        WW_PrevItem = "初期倉庫コード"
                        WW_PrevItem &= "  (" & CStr(ii + 1) & "列目)  "
                        '任意
                        If WW_FormatedVal <> "" Then
                            'FK
                            WW_Exists = False
                            ' Confirms that the code exists in the warehouse list. An empty value
                            ' skips the check and is stored empty; new records fill it later from
                            ' m_initSoukoCd.
                            For ii2 As Integer = 0 To m_lstSouko.Count - 1
                                If m_lstSouko(ii2).CD.Trim = WW_FormatedVal Then
                                    WW_Exists = True
                                    Exit For
                                End If
                            Next
                            If WW_Exists = False Then
                                PO_ErrMsg = WW_PrevItem & "に未登録のコードが指定されています" & "     " & "値 = " & WW_FormatedVal
                                GoTo Exit_Sub
                            End If
                        End If
                        '
                        PO_Struct.SOUKO_CD = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.ZAIKO_KIN, Integer)
                        ' Required on every row. IsNumeric rejects empty text, so an empty field
                        ' fails with the not-a-number message.
                        WW_PrevItem = "在庫金額" & " (" & CStr(ii + 1) & "列目)  "
                        '必須（毎回変わるので）
                        '数値
                        If Not IsNumeric(WW_FormatedVal) Then
                            PO_ErrMsg = WW_PrevItem & "が数値ではありません" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '範囲
                        If (CDec(WW_FormatedVal) < 0) Or (CDec(WW_FormatedVal) > 99999999999D) Then
                            ' The range is 0 to 99999999999 inclusive. Or does not short-circuit,
                            ' so both CDec conversions always run.
                            PO_ErrMsg = WW_PrevItem & "が範囲外(0～" & 99999999999D & ")です" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '
                        PO_Struct.ZAIKO_KIN = CDec(WW_FormatedVal)

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.SYUTOKU_YMD, Integer)
                        ' Optional date: an empty field is stored empty, and a non-empty one must
                        ' pass Com06_CheckYmd.
                        WW_PrevItem = "取得日" & " (" & CStr(ii + 1) & "列目)  "
                        '任意
                        If WW_FormatedVal <> "" Then
                            '日付
                            If Com06.Com06_CheckYmd(WW_FormatedVal) <> 0 Then
                                PO_ErrMsg = WW_PrevItem & "が正しい日付ではありません" & "     " & "値 = " & WW_FormatedVal
                                GoTo Exit_Sub
                            End If
                        End If
                        '
                        PO_Struct.SYUTOKU_YMD = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.SYUTOKU_KIN, Integer)
                        WW_PrevItem = "取得価格" & " (" & CStr(ii + 1) & "列目)  "
                        '数値
                        If Not IsNumeric(WW_FormatedVal) Then
                            PO_ErrMsg = WW_PrevItem & "が数値ではありません" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '範囲
                        If (CDec(WW_FormatedVal) < 0) Or (CDec(WW_FormatedVal) > 99999999999D) Then
                            PO_ErrMsg = WW_PrevItem & "が範囲外(0～" & 99999999999D & ")です" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '
                        PO_Struct.SYUTOKU_KIN = CDec(WW_FormatedVal)

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.TAIYO_NENSU, Integer)
                        ' The numeric check is the same, with a range of 0 to 999. The value is
                        ' then stored through CInt, which rounds a decimal to the nearest integer
                        ' with halves going to the even one, so 3.7 stores 4 and 2.5 stores 2.
                        WW_PrevItem = "耐用年数" & " (" & CStr(ii + 1) & "列目)  "
                        '必須（毎回変わるので）
                        '数値
                        If Not IsNumeric(WW_FormatedVal) Then
                            PO_ErrMsg = WW_PrevItem & "が数値ではありません" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '範囲
                        If (CDec(WW_FormatedVal) < 0) Or (CDec(WW_FormatedVal) > 999) Then
                            PO_ErrMsg = WW_PrevItem & "が範囲外(0～999)です" & "     " & "値 = " & WW_FormatedVal
                            GoTo Exit_Sub
                        End If
                        '
                        PO_Struct.TAIYO_NENSU = CInt(WW_FormatedVal)

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.JOKYAKU_YMD, Integer)
                        WW_PrevItem = "除却日" & " (" & CStr(ii + 1) & "列目)  "
                        '任意
                        If WW_FormatedVal <> "" Then
                            '日付
                            If Com06.Com06_CheckYmd(WW_FormatedVal) <> 0 Then
                                PO_ErrMsg = WW_PrevItem & "が正しい日付ではありません" & "     " & "値 = " & WW_FormatedVal
                                GoTo Exit_Sub
                            End If
                        End If
                        '
                        PO_Struct.JOKYAKU_YMD = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.MAKER_NM, Integer)
                        '１文字＝2バイトの場合
                        WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                        '桁fix
                        WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 20, "L", False)
                        '
                        PO_Struct.MAKER_NM = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.MODEL_NM, Integer)
                        '１文字＝2バイトの場合
                        WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                        '桁fix
                        WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 20, "L", False)
                        '
                        PO_Struct.MODEL_NM = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.SERIAL_NO, Integer)
                        '１文字＝2バイトの場合
                        WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                        '桁fix
                        WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 20, "L", False)
                        '
                        PO_Struct.SERIAL_NO = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.SHOP_NM, Integer)
                        '１文字＝2バイトの場合
                        WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                        '桁fix
                        WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 20, "L", False)
                        '
                        PO_Struct.SHOP_NM = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.SYOZOKU_JIGYOU_CD, Integer)
                        '車両の場合の処理
                        If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                            ' Vehicle-only item, checked against the office list when present. For
                            ' any other KIZAI_FL the field is ignored, and SYOZOKU_JIGYOU_CD keeps
                            ' the value it already had.
                            WW_PrevItem = "所属事業所コード"
                            WW_PrevItem &= "  (" & CStr(ii + 1) & "列目)  "
                            '任意
                            If WW_FormatedVal <> "" Then
                                'FK
                                WW_Exists = False
                                For ii2 As Integer = 0 To m_lstJigyou.Count - 1
                                    If m_lstJigyou(ii2).CD.Trim = WW_FormatedVal Then
                                        WW_Exists = True
                                        Exit For
                                    End If
                                Next
                                If WW_Exists = False Then
                                    PO_ErrMsg = WW_PrevItem & "に未登録のコードが指定されています" & "     " & "値 = " & WW_FormatedVal
                                    GoTo Exit_Sub
                                End If
                            End If
                            '
                            PO_Struct.SYOZOKU_JIGYOU_CD = WW_FormatedVal
                        Else
                            '処理なし。データ入っていても無視

                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.CAR_SYU_FL, Integer)
                        '車両の場合の処理
                        If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                            '業務処理チェック
                            If WW_FormatedVal <> CStr(genmCarSyuFl.Normal) AndAlso
                                        WW_FormatedVal <> CStr(genmCarSyuFl.Micro) AndAlso
                                       WW_FormatedVal <> CStr(genmCarSyuFl.Truck) AndAlso
                                       WW_FormatedVal <> CStr(genmCarSyuFl.Special) AndAlso
                                       WW_FormatedVal <> CStr(genmCarSyuFl.Bike) Then
                                ' The field is compared as text with CStr of each allowed value,
                                ' so 1 is accepted but 01 or 1.0 is rejected. None is not in the
                                ' list, so the file cannot give a car None.
                                PO_ErrMsg = "車種" & "  " & "(" & CStr(ii + 1) & "列目)  に " &
                                            genmCarSyuFl.Normal & ", " &
                                            genmCarSyuFl.Micro & ", " &
                                            genmCarSyuFl.Truck & ", " &
                                            genmCarSyuFl.Special & ", " &
                                            genmCarSyuFl.Bike & " 以外の値が指定されています     値 = " & WW_FormatedVal
                                GoTo Exit_Sub
                            End If
                            '
                            PO_Struct.CAR_SYU_FL = CInt(WW_FormatedVal)
                        Else
                            '処理なし。データ入っていても無視

                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.CAR_KEI_FL, Integer)
                        '車両の場合の処理
                        If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                            '業務処理チェック
                            If WW_FormatedVal <> CStr(genmCarKeiFl.Normal) AndAlso
                                    WW_FormatedVal <> CStr(genmCarKeiFl.Kei) Then
                                ' Only Normal and Kei are accepted for a car, compared as text in
                                ' the same way.
                                PO_ErrMsg = "軽自動車フラグ" & "  " & "(" & CStr(ii + 1) & "列目)  に " &
                                            genmCarKeiFl.Normal & ", " &
                                            genmCarKeiFl.Kei & " 以外の値が指定されています     値 = " & WW_FormatedVal
                                GoTo Exit_Sub
                            End If
                            '
                            PO_Struct.CAR_KEI_FL = CInt(WW_FormatedVal)
                        Else
                            '処理なし。データ入っていても無視

                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.CAR_LISENCE_NO, Integer)
                        '車両の場合の処理
                        If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                            '１文字＝2バイトの場合
                            WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                            ' Single quotes have already become full-width before Com06_StrCut is
                            ' applied with 20. For products that are not cars, the field is
                            ' ignored.
                            WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 20, "L", False)
                            PO_Struct.CAR_LISENCE_NO = WW_FormatedVal
                        Else
                            '処理なし。データ入っていても無視

                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.CAR_NAME, Integer)
                        '車両の場合の処理
                        If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                            '１文字＝2バイトの場合
                            WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                            WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 20, "L", False)
                            PO_Struct.CAR_NAME = WW_FormatedVal
                        Else
                            '処理なし。データ入っていても無視

                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.CAR_COLOR, Integer)
                        '車両の場合の処理
                        If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then
                            '１文字＝2バイトの場合
                            WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                            ' The colour is cut with a limit of 10, half that of the other vehicle
                            ' text items.
                            WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 10, "L", False)
                            PO_Struct.CAR_COLOR = WW_FormatedVal
                        Else
                            '処理なし。データ入っていても無視

                        End If

                        '--------------------------------------------------------------------------------------
                    Case CType(MyId.COMMENT, Integer)
                        '１文字＝2バイトの場合
                        WW_FormatedVal = WW_FormatedVal.Replace("'", "’")
                        '桁fix
                        WW_FormatedVal = Com06_StrCut(WW_FormatedVal, 500, "L", False)
                        '
                        PO_Struct.COMMENT = WW_FormatedVal

                        '--------------------------------------------------------------------------------------
                    Case Else
                        ' Any id in m_arrID outside the MyId cases stops the row.
                        PO_ErrMsg = "指定された項目IDが定義されていません"
                        GoTo Exit_Sub


                End Select

            Next


            '追加時の処理
            If m_existMyRec = False Then
                ' New records only: an empty warehouse column falls back to the importing user's
                ' office warehouse. Updates keep whatever the column or the loaded record
                ' supplied.
                If PO_Struct.SOUKO_CD.Trim = "" Then
                    PO_Struct.SOUKO_CD = m_initSoukoCd
                End If
                ' An empty value here means neither source gave a warehouse, and a new record
                ' cannot be saved without one.
                If PO_Struct.SOUKO_CD.Trim = "" Then
                    PO_ErrMsg = "新規登録には初期倉庫コードの指定が必要です。インポートのデータで初期倉庫コードを指定するか、担当者登録で事業所の倉庫を設定してください"
                    GoTo Exit_Sub
                End If
            End If


            '車両の場合の処理
            If PO_Struct.KIZAI_FL = genmKizaiFl.Car Then

                '業務処理チェック 車両なのに車種0:関係なし
                If PO_Struct.CAR_SYU_FL = genmCarSyuFl.None Then
                    ' The HIN_CD case sets cars to Normal and the column checks reject None. So
                    ' this fires when a None value remains from another source, such as the record
                    ' loaded by GetOneTanpin.
                    PO_ErrMsg = "車両の場合、車種に「0:関係なし」は設定できません"
                    GoTo Exit_Sub
                End If

                '業務処理チェック 車両なのに軽自動車フラグ0:関係なし
                If PO_Struct.CAR_KEI_FL = genmCarKeiFl.None Then
                    PO_ErrMsg = "車両の場合、軽自動車フラグに「0:関係なし」は設定できません"
                    GoTo Exit_Sub
                End If

            End If


            ' Clears any text left by the lookup calls, for example after a not-found result, so a
            ' successful row returns an empty message.
            PO_ErrMsg = ""

            If m_existMyRec = True Then
                ' Updates stamp only the maintenance time and user, while inserts also set
                ' TRK_YMD. Each GetSvrTime call reads the server time separately.
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            FNC_RTN = 0
Exit_Sub:
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try

        Return FNC_RTN
    End Function
    ''' <summary>
    ''' レコード更新
    ''' </summary>
    ''' <param name="PI_Struct">対象レコードのキー項目をセットした構造体</param>
    ''' <param name="PO_ErrMsg">ERRの場合、set</param>
    ''' <returns>0=OK,-255=ERR</returns>
    ''' <remarks></remarks>
    Private Function Kousin(ByRef PI_Struct As CLS_M57_Tanpin.gtypTanpin, ByRef PO_ErrMsg As String) As Integer
        ' Writes the row checked by the preceding CheckDataLine call: m_existMyRec False inserts
        ' and True updates, and each success adds one to the matching counter. It runs inside the
        ' caller's transaction, so Import_Tanpin handles the rollback if this fails.
        Dim FNC_RTN As Integer = -255

        Try

            PO_ErrMsg = ""

            If m_existMyRec = False Then
                '登録時の処理
                If m_clsTanpin.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    GoTo Exit_Sub
                Else
                    m_insCnt = m_insCnt + 1
                End If
            Else
                '更新時の処理
                If m_clsTanpin.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    GoTo Exit_Sub
                Else
                    m_updCnt = m_updCnt + 1
                End If
            End If

            FNC_RTN = 0
Exit_Sub:
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try

        Return FNC_RTN
    End Function

    ''' <summary>
    ''' インポート項目の設定
    ''' </summary>
    ''' <param name="PO_ListView">設定先ListView</param>
    ''' <param name="PO_ErrMsg">ERRの場合、set</param>
    ''' <returns>0=OK,-255=ERR</returns>
    ''' <remarks></remarks>
    Public Function SetListTanpinItem(ByRef PO_ListView As System.Windows.Forms.ListView, ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds the ListView of selectable import items from MyId, one item per id except
        ' HIN_CD and KANRI_NO.
        Dim FNC_RTN As Integer = -255
        Dim WW_LISTITEM As System.Windows.Forms.ListViewItem

        Try

            PO_ErrMsg = ""

            ' Checked before Items.Clear, which cannot run on Nothing.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo Exit_Sub
            End If

            PO_ListView.Items.Clear()

            ' ListEnd is the number of ids, so the loop covers ids 0 to 19.
            For WW_COUNT As Integer = 0 To MyId.ListEnd - 1

                WW_LISTITEM = New System.Windows.Forms.ListViewItem

                Select Case WW_COUNT
                    ' Continue For skips both the text and the Add below, so these two ids never
                    ' appear in the list.
                    Case CType(MyId.HIN_CD, Integer)
                        Continue For
                    Case CType(MyId.KANRI_NO, Integer)
                        Continue For

                    Case CType(MyId.ST_KAZN_YMD, Integer)
                        WW_LISTITEM.Text = "在庫登録日"
                        ' ToolTipText starts empty, so each tip begins with a line break. Cases
                        ' that use = instead of &= give the same result because they set the first
                        ' line.
                        WW_LISTITEM.ToolTipText &= vbCrLf & "yyyyMMddで指定"
                        ' The tip shows the current start date through Com06_DayFmt, so it
                        ' reflects the operating setting at the time the list is built.
                        WW_LISTITEM.ToolTipText &= vbCrLf & "指定なしまたは運用設定の在庫開始日（" & Com06_DayFmt(gunyZAIKO_KAISI_YMD) & "）より過去日付の場合、運用設定の在庫開始日が設定されます"

                    Case CType(MyId.SOUKO_CD, Integer)
                        WW_LISTITEM.Text = "初期倉庫コード"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "倉庫マスタに登録済みのコードを指定"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "新規登録の場合は指定必須"


                    Case CType(MyId.ZAIKO_KIN, Integer)
                        WW_LISTITEM.Text = "在庫金額"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "数値を指定"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "0～" & 99999999999D


                    Case CType(MyId.SYUTOKU_YMD, Integer)
                        WW_LISTITEM.Text = "取得日"
                        WW_LISTITEM.ToolTipText = vbCrLf & "yyyyMMddで指定"

                    Case CType(MyId.SYUTOKU_KIN, Integer)
                        WW_LISTITEM.Text = "取得価格"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "数値を指定"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "0～" & 99999999999D

                    Case CType(MyId.TAIYO_NENSU, Integer)
                        WW_LISTITEM.Text = "耐用年数"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "数値を指定"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "0～100"

                    Case CType(MyId.JOKYAKU_YMD, Integer)
                        WW_LISTITEM.Text = "除却日"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "yyyyMMddで指定"


                    Case CType(MyId.MAKER_NM, Integer)
                        WW_LISTITEM.Text = "メーカー"
                        WW_LISTITEM.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case CType(MyId.MODEL_NM, Integer)
                        WW_LISTITEM.Text = "型式"
                        WW_LISTITEM.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case CType(MyId.SERIAL_NO, Integer)
                        WW_LISTITEM.Text = "シリアルNo"
                        WW_LISTITEM.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case CType(MyId.SHOP_NM, Integer)
                        WW_LISTITEM.Text = "販売店"
                        WW_LISTITEM.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"


                    Case CType(MyId.SYOZOKU_JIGYOU_CD, Integer)
                        WW_LISTITEM.Text = "所属事業所コード"
                        WW_LISTITEM.ToolTipText &= vbCrLf & 2 & " ﾊﾞｲﾄまで"
                        WW_LISTITEM.ToolTipText &= vbCrLf & ""
                        WW_LISTITEM.ToolTipText &= vbCrLf & "※　車両のみ必須。車両以外は指定無効"


                    Case CType(MyId.CAR_SYU_FL, Integer)
                        WW_LISTITEM.Text = "車種"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "数字を指定"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "0:関係なし（車両以外は0を指定）　1:乗用車　2:マイクロバス　3:トラック　4:特殊用途車　5:二輪車"
                        WW_LISTITEM.ToolTipText &= vbCrLf & ""
                        WW_LISTITEM.ToolTipText &= vbCrLf & "※　車両のみ必須。車両以外は指定無効"

                    Case CType(MyId.CAR_KEI_FL, Integer)
                        WW_LISTITEM.Text = "軽自動車フラグ"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "数字を指定"
                        WW_LISTITEM.ToolTipText &= vbCrLf & "0:その他　1:普通　2:軽自動車"
                        WW_LISTITEM.ToolTipText &= vbCrLf & ""
                        WW_LISTITEM.ToolTipText &= vbCrLf & "※　車両のみ必須。車両以外は指定無効"

                    Case CType(MyId.CAR_LISENCE_NO, Integer)
                        WW_LISTITEM.Text = "ﾅﾝﾊﾞｰﾌﾟﾚｰﾄ"
                        WW_LISTITEM.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"
                        WW_LISTITEM.ToolTipText &= vbCrLf & ""
                        WW_LISTITEM.ToolTipText &= vbCrLf & "※　車両のみ必須。車両以外は指定無効"

                    Case CType(MyId.CAR_NAME, Integer)
                        WW_LISTITEM.Text = "車名"
                        WW_LISTITEM.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"
                        WW_LISTITEM.ToolTipText &= vbCrLf & ""
                        WW_LISTITEM.ToolTipText &= vbCrLf & "※　車両のみ必須。車両以外は指定無効"

                    Case CType(MyId.CAR_COLOR, Integer)
                        WW_LISTITEM.Text = "車色"
                        WW_LISTITEM.ToolTipText &= vbCrLf & 10 & " ﾊﾞｲﾄまで"
                        WW_LISTITEM.ToolTipText &= vbCrLf & ""
                        WW_LISTITEM.ToolTipText &= vbCrLf & "※　車両のみ必須。車両以外は指定無効"

                    Case CType(MyId.COMMENT, Integer)
                        WW_LISTITEM.Text = "コメント"
                        WW_LISTITEM.ToolTipText = vbCrLf & 500 & " ﾊﾞｲﾄまで"

                End Select

                ' Tag holds the MyId value as an Integer, the same numbers CheckDataLine matches
                ' m_arrID entries against.
                WW_LISTITEM.Tag = WW_COUNT
                PO_ListView.Items.Add(WW_LISTITEM)

            Next

            FNC_RTN = 0
Exit_Sub:
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try

        Return FNC_RTN
    End Function


End Module
