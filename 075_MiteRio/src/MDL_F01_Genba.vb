Option Strict On
Imports MiteRio.CLS_M32_Toksk
Imports MiteRio.CLS_M33_Genba

''' <summary>
''' Imports site master records from a Tab- or comma-separated text file and writes the whole file
''' inside one database transaction. Import_Genba checks rights and the path, reads every line,
''' loads the master objects through GetMasterList_NeedAlways and GetOtherMaster, and then handles
''' each row in three steps: CheckDataLine parses it into a gtypGenba, the site master class checks
''' it, and Kousin writes it. The column layout is read from m_arrID, whose entries are compared
''' with MyId values, and SetListGenbaItem fills a ListView with the selectable columns, each tagged
''' with its MyId number. Module fields carry state between these calls: the two master objects, the
''' customer list, whether the current row matches a stored record, and whether the short-name
''' column is in the layout. Each function returns 0 on success or -255 on failure, with the reason
''' in PO_ErrMsg.
''' </summary>
Module MDL_F01_Genba

    ''' <summary>
    ''' The program ID used for the permission check.
    ''' </summary>
    Const C_PG_ID As String = "M33"

    ''' <summary>
    ''' Created in GetMasterList_NeedAlways on the main connection. CheckDataLine uses it to lock
    ''' and load stored records, Import_Genba uses it to check rows and Kousin uses it to write
    ''' them, so it must exist before the first row is read.
    ''' </summary>
    Private m_clsGenba As CLS_M33_Genba
    ''' <summary>
    ''' Assigned a new instance each time the customer list is loaded. GetOtherMaster creates a
    ''' second one when the layout includes the customer code column.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk

    ''' <summary>
    ''' Set while the code columns of a row are parsed, then read at the end of CheckDataLine to
    ''' choose between update and insert. It describes the row parsed most recently.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' True when m_arrID contains GENBA_RM. GetOtherMaster recomputes it at the start of each
    ''' import.
    ''' </summary>
    Private m_existIdRm As Boolean

    ''' <summary>
    ''' Values are column IDs stored in m_arrID and in ListViewItem.Tag, so renumbering changes the
    ''' meaning of saved selections. ListEnd must stay last, because the item list loops up to it.
    ''' </summary>
    Private Enum MyId
        ''' <summary>
        ''' Numbering starts at 0 and each member adds one, so SIYO_KBN is 17 and ListEnd is 18.
        ''' </summary>
        TOKSK_CD = 0
        GENBA_CD
        GENBA_NM1
        GENBA_NM2
        GENBA_RM
        GENBA_KM
        POST_NO
        ADR1
        ADR2
        TEL1
        TEL2
        TEL3
        MAIL1
        MAIL2
        MAIL3
        GOTANTOU
        BIKOU
        SIYO_KBN

        ListEnd
    End Enum

    ''' <summary>
    ''' Filled by GetToksk while the masters are loaded. A return of 15 from that load stops the
    ''' import before any row is read.
    ''' </summary>
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)    '得意先マスタ情報
    Private m_defaultKaisyuCd As String = ""        'クラスにコピーされる得意先に対するデフォルト回収先コード

    ''' <summary>
    ''' Imports the file at PI_FilePath, starting at the 0-based line PI_IdLineNo, and returns 0
    ''' after Commit or -255 on any failure. The steps run in a fixed order: permission, path, file
    ''' read, master load, layout scan, transaction, then parse, check and write for each row. Every
    ''' failure exits the Try, so Finally can undo an open transaction.
    ''' </summary>
    Public Function Import_Genba(ByVal PI_FilePath As String,
                                ByVal PI_IdLineNo As Integer,
                                ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer
        Dim i As Integer
        ' Stays -255 until every row has been committed, and Finally relies on that to decide
        ' whether to roll back.
        Dim intRet As Integer = -255    '戻り値
        ' Records whether this call has an open transaction, so Finally rolls back only a
        ' transaction that this call started.
        Dim blnTrans As Boolean = False

        Try
            ' On success the message stays empty.
            PO_ErrMsg = ""
            ' The insert and update counters are reset for each import, before any early exit.
            m_insCnt = 0
            m_updCnt = 0

            '権限チェック
            intRtn = FK01.FK01_GetKengen(C_PG_ID, FK01.gstrInpMan, i, PO_ErrMsg)
            ' The value left in i by the permission call is what the two capability checks below
            ' receive. i is then reused as the row index.
            If intRtn < 0 Then
                Exit Try
            End If
            ' Both add and edit rights are required, because one file can contain both new and
            ' existing sites.
            If Not (FK01.FK01_Kengen_CanAdd(i) _
                    And FK01.FK01_Kengen_CanEdit(i)) Then
                PO_ErrMsg = "現場登録の追加、変更権限がありません"
                Exit Try
            End If

            ' VB string comparison treats Nothing as equal to "", so a Nothing path also stops
            ' here.
            If PI_FilePath = "" Then
                PO_ErrMsg = "現場マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            'ファイルの中身を読み込む
            m_frmSyori.SetBarValue(1, 0, 0)
            ' One entry per line, with line breaks removed. If the file cannot be read,
            ' ReadAllLines throws and Catch turns the exception into the message.
            Dim aryLine() As String
            ' Code page 932 is Shift_JIS and 65001 is UTF-8. The whole file is read into memory at
            ' once.
            If m_txtCharactorCode = 0 Then    'shift-jis
                aryLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else                        'unicode
                aryLine = System.IO.File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If
            m_frmSyori.CountUp(0)
            ' DoEvents lets a click on the cancel button be processed. A cancel after BeginTrans
            ' leaves intRet nonzero, so every written row is rolled back.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'マスタリスト事前取得
            intRtn = GetMasterList_NeedAlways(PO_ErrMsg)
            ' Must run before GetOtherMaster and before the row loop, because it creates
            ' m_clsGenba, which CheckDataLine uses to lock records.
            If intRtn <> 0 Then
                Exit Try
            End If
            'その他マスタリスト事前取得
            intRtn = GetOtherMaster(PO_ErrMsg)
            ' Sets m_existIdRm, which CheckDataLine reads for every row, so it must run before the
            ' loop.
            If intRtn <> 0 Then
                Exit Try
            End If

            ' The progress bar maximum is reset to the number of lines in the file before rows are
            ' processed.
            m_frmSyori.SetBarValue(aryLine.Length, 0, 0)

            'ロック取得
            If FK01.gcnnMain.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' The transaction is begun only after all reads are done. It covers the record locks
            ' taken in CheckDataLine and every insert and update, until Commit or RollBack.
            blnTrans = True

            ' Rows before PI_IdLineNo, such as a header, are skipped. i is 0-based, so messages
            ' report i + 1 as the file's line number. Every row is written inside one transaction,
            ' and any failed or cancelled row leaves intRet nonzero, so Finally rolls back the
            ' whole file rather than keeping the rows before it.
            For i = PI_IdLineNo To aryLine.Length - 1
                ' A fresh structure for each row. CheckDataLine initializes it again and then
                ' fills it from the row and, for a stored record, from the database.
                Dim pGenbaInfo As New gtypGenba

                '1行データをチェック（エラーがあった時点でreturn -1が返ってくる)
                intRtn = CheckDataLine(i, aryLine(i), pGenbaInfo, PO_ErrMsg)
                If intRtn <> 0 Then
                    ' A return of -100 keeps the message as it is. Any other nonzero return gets
                    ' the 1-based line prefix, so row index 4 becomes "5行目".
                    If intRtn <> -100 Then
                        PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf _
                                    & PO_ErrMsg
                    End If
                    Exit Try
                End If

                '登録前チェック

                'データ内容のチェック(エラーがある場合は登録しない)
                Dim lstMstErrCheck As List(Of MstDef.gtypMstErrCheck) = _
                    m_clsGenba.FncErrCheck(pGenbaInfo, PO_ErrMsg)
                ' FncErrCheck returns one entry for each problem found in the parsed row, and only
                ' an empty list lets the row be written.
                If lstMstErrCheck.Count <> 0 Then
                    'エラーに該当
                    PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf & "登録前チェックでエラー"
                    ' Each entry is appended on its own line with a bullet, so all problems in the
                    ' row are reported together.
                    For ii As Integer = 0 To lstMstErrCheck.Count - 1
                        PO_ErrMsg += vbCrLf & "・" & lstMstErrCheck(ii).ErrMsg
                    Next
                    Exit Try
                End If

                '新規更新（もしくはこのシーケンス全体をbreakするはず）
                intRtn = Kousin(pGenbaInfo, PO_ErrMsg)
                ' Kousin inserts or updates according to the KousinSiji value that CheckDataLine
                ' set.
                If intRtn <> 0 Then
                    PO_ErrMsg = CStr(i + 1) & "行目" & vbCrLf _
                                    & PO_ErrMsg
                    Exit Try
                End If

                '1行分の処理終了->プログレスバーを進める
                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next i

            ' Reached only after every row has passed, so all rows become visible together.
            FK01.gcnnMain.Commit()
            blnTrans = False

            intRet = 0

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names the method that caught the
            ' exception.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name

        Finally
            ' Rollback runs only when a transaction is open and the import did not finish. After
            ' Commit, blnTrans is False, so a committed import is never rolled back. If Commit
            ' itself throws, blnTrans is still True and intRet is still -255, so rollback is
            ' attempted.
            If intRet <> 0 And blnTrans = True Then
                ' Ends the transaction and undoes every insert and update made by this call.
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If
        End Try

        ' Returns 0 only after Commit. Otherwise it returns -255, and PO_ErrMsg holds the row
        ' error, the cancel message or the exception text.
        Return intRet

    End Function
    ''' <summary>
    ''' Creates the site master object and loads the customer list into m_lstToksk, advancing the
    ''' progress bar one step for each. Returns 0, or -255 on an error, a cancel or an empty
    ''' customer table.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer
        Dim intRet As Integer = -255    '戻り値

        Try

            PO_ErrMsg = ""

            '現場マスタクラスの取得
            m_frmSyori.SetBarValue(2, 0, 0)
            ' A bar maximum of 2 matches the two CountUp(1) calls in this function.
            m_clsGenba = New CLS_M33_Genba(FK01.gcnnMain)
            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '得意先マスタには必ずデータがあるものとして処理を進める
            m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
            ' A negative return exits with whatever PO_ErrMsg GetToksk set. Any non-negative
            ' return other than 15 lets loading continue.
            intRtn = m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If
            ' A return of 15 is treated as "no customers registered". A site needs a customer, so
            ' the import stops.
            If intRtn = 15 Then
                PO_ErrMsg = "得意先が１つも登録されていないので現場登録はできません"
                Exit Try
            End If

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name

        End Try

        Return intRet

    End Function
    ''' <summary>
    ''' Scans the column layout once per import. It records whether the short-name column is present
    ''' and reloads the customer list when the customer code is a column. Returns 0 or -255.
    ''' </summary>
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer
        Dim intRet As Integer = -255    '戻り値

        Try
            PO_ErrMsg = ""

            '現場略名の項目IDが選択されていたかどうか
            m_existIdRm = False
            ' m_existIdRm records whether the short-name column is in the layout. CheckDataLine
            ' uses it to decide whether the short name is derived from name 1.
            For ii As Integer = 0 To m_arrID.Count - 1
                If m_arrID(ii) = MyId.GENBA_RM Then
                    m_existIdRm = True
                End If
                ' Only TOKSK_CD needs master data here, so every other ID falls through without
                ' action.
                Select Case m_arrID(ii)
                    Case MyId.TOKSK_CD
                        '得意先マスタ取得
                        m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
                        ' When the customer code is an import column, the customer list is loaded
                        ' again into m_lstToksk.
                        intRtn = m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg)
                        If intRtn < 0 Then
                            Exit Try
                        End If
                End Select
            Next

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Parses one file line into PO_Struct in m_arrID order and marks it for insert or update.
    ''' Returns 0, or -255 at the first bad value, with a message that names the column.
    ''' </summary>
    Private Function CheckDataLine(ByVal PI_LineNo As Integer,
                                   ByVal PI_Line As String,
                                   ByRef PO_Struct As gtypGenba,
                                   ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255    '戻り値
        Dim intRtn As Integer
        Dim aryReadData() As String
        ' Used only to count bytes. A character that takes two bytes in Shift_JIS makes the byte
        ' count exceed the length. For example, "AB1" gives 3 bytes for 3 characters and passes,
        ' while "Ａ1" gives 3 bytes for 2 characters and fails.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim strMsgKomoku As String

        Try
            PO_ErrMsg = ""

            '構造体情報の初期化
            PO_Struct.Initialize()
            PO_Struct.Initialize()

            '(名称なし)を設定する
            PO_Struct.NM1 = "(名称なし)"
            ' The placeholders stay unless later assignments in this function replace them. The
            ' GENBA_NM1 case tests RM for the placeholder to decide whether to derive the short
            ' name.
            PO_Struct.RM = "(名称なし)"

            '区切り文字ごとに項目を分割
            aryReadData = Nothing
            ' A value of 0 selects Tab, and any other value selects comma.
            If m_txtSeparator = 0 Then
                'TABで分割
                aryReadData = PI_Line.Split(ControlChars.Tab)
            Else
                'カンマで分割
                aryReadData = PI_Line.Split(","c)
            End If
            ' Columns map by position to m_arrID. Extra columns are ignored, and fewer columns
            ' than the layout is an error. Quotes are not honoured when splitting, so a separator
            ' inside a quoted value starts a new column.
            If aryReadData.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            For ii As Integer = 0 To m_arrID.Count - 1
                '前後の空白を削除
                aryReadData(ii) = aryReadData(ii).Trim()

                Dim strWK As String = aryReadData(ii).Trim

                '先頭と末尾のダブルクォーテーションを削除
                If strWK <> "" Then
                    ' A quote is removed from each end separately, so "ABC" in quotes becomes ABC
                    ' and a leading quote alone is also stripped. A lone quote becomes empty, and
                    ' the Length guard below keeps Substring from failing on it.
                    If strWK.Substring(0, 1) = """" Then
                        strWK = strWK.Substring(1)
                    End If
                    If strWK.Length > 0 AndAlso strWK.Substring(strWK.Length - 1, 1) = """" Then
                        strWK = strWK.Substring(0, strWK.Length - 1)
                    End If
                End If

                ' Each value is handled by the MyId stored at the same position in m_arrID, and
                ' messages give that position as a 1-based column number.
                Select Case m_arrID(ii)
                    Case MyId.TOKSK_CD
                        ' Codes are rejected rather than changed, while the text columns below are
                        ' cut to length and have quotes replaced.
                        strMsgKomoku = "得意先コード (" & CStr(ii + 1) & "列目) "
                        '得意先コードは必須項目
                        If strWK = "" Then
                            PO_ErrMsg = strMsgKomoku & "が指定されていません"
                            Exit Try
                        End If
                        '全角は入れられない
                        If enc.GetByteCount(strWK) <> strWK.Length Then
                            PO_ErrMsg = strMsgKomoku _
                                        & "に全角文字が入っています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        '半角'（シングルクォーテーション）は入れられない
                        If strWK.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strMsgKomoku _
                                        & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        'ｷｬﾝｾﾙ時の不具合があるため 下記使用禁止記号は入れられない
                        If strWK.IndexOf("*") >= 0 _
                                    Or strWK.IndexOf("/") >= 0 _
                                    Or strWK.IndexOf("!") >= 0 _
                                    Or strWK.IndexOf("#") >= 0 _
                                    Or strWK.IndexOf("&") >= 0 _
                                    Or strWK.IndexOf("?") >= 0 _
                                    Or strWK.IndexOf("@") >= 0 _
                                    Or strWK.IndexOf("(") >= 0 _
                                    Or strWK.IndexOf(")") >= 0 _
                                    Or strWK.IndexOf("<") >= 0 _
                                    Or strWK.IndexOf(">") >= 0 _
                                    Or strWK.IndexOf("[") >= 0 _
                                    Or strWK.IndexOf("]") >= 0 _
                                    Or strWK.IndexOf("「") >= 0 _
                                    Or strWK.IndexOf("」") >= 0 _
                                    Or strWK.IndexOf("{") >= 0 _
                                    Or strWK.IndexOf("}") >= 0 _
                                    Or strWK.IndexOf("【") >= 0 _
                                    Or strWK.IndexOf("】") >= 0 _
                                    Or strWK.IndexOf("|") >= 0 _
                                    Or strWK.IndexOf("~") >= 0 _
                                    Or strWK.IndexOf("`") >= 0 _
                                    Or strWK.IndexOf("^") >= 0 _
                                    Or strWK.IndexOf("_") >= 0 _
                                    Or strWK.IndexOf("=") >= 0 _
                                    Or strWK.IndexOf(":") >= 0 _
                                    Or strWK.IndexOf(";") >= 0 Then
                            ' The message lists the same symbols as the test above, so the two
                            ' must change together.
                            PO_ErrMsg = strMsgKomoku _
                                        & "に下記いずれかの使用禁止記号が入っています" & vbCrLf _
                                        & "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " & vbCrLf _
                                        & "値 = " & strWK
                            Exit Try
                        End If
                        '使用可能文字のチェック
                        If Not Com06_IsCdVal(strWK) Then
                            ' Com06_IsCdVal makes the final character test, and the message tells
                            ' the user which characters are allowed.
                            PO_ErrMsg = strMsgKomoku _
                                        & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        '桁数チェック
                        If strWK.Length > 14 Then     '14ﾊﾞｲﾄまで
                            ' Full-width characters were already rejected, so Length equals the
                            ' byte count here, and 14 is the longest customer code accepted.
                            PO_ErrMsg = strMsgKomoku _
                                        & "が" & 14 & "ﾊﾞｲﾄを超えています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        ' Stored before the lookup so that FncLockMyRec and GetOneGenba receive
                        ' it. The lookup runs only if the site code is already set, so it happens
                        ' in whichever of the two code columns is parsed second.
                        PO_Struct.TOKSK_CD = strWK


                        '得意先コード、現場コードが入っていれば既存レコードの検索
                        If PO_Struct.CD <> "" Then
                            'ロック
                            m_existMyRec = False
                            ' A return of 0 means the record exists and is now locked for this
                            ' transaction, so the row becomes an update. -150 means no such
                            ' record, so the row becomes an insert. Any other value stops the
                            ' import.
                            intRtn = m_clsGenba.FncLockMyRec(PO_Struct.TOKSK_CD, PO_Struct.CD, PO_ErrMsg, -1)
                            If intRtn = 0 Then
                                m_existMyRec = True
                                ' Loads the stored record into PO_Struct. Columns handled after
                                ' this point overwrite the loaded fields, while fields with no
                                ' column in the layout keep what was loaded.
                                intRtn = m_clsGenba.GetOneGenba(PO_Struct.TOKSK_CD, PO_Struct.CD, PO_Struct, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                                If intRtn < 0 Then
                                    Exit Try
                                End If
                            Else
                                If intRtn = -150 Then
                                    m_existMyRec = False
                                Else
                                    Exit Try
                                End If
                            End If
                        End If

                    Case MyId.GENBA_CD
                        strMsgKomoku = "現場コード (" & CStr(ii + 1) & "列目) "
                        '現場コードは必須項目
                        If strWK = "" Then
                            PO_ErrMsg = strMsgKomoku & "が指定されていません"
                            Exit Try
                        End If
                        '全角は入れられない
                        If enc.GetByteCount(strWK) <> strWK.Length Then
                            PO_ErrMsg = strMsgKomoku _
                                        & "に全角文字が入っています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        '半角'（シングルクォーテーション）は入れられない
                        If strWK.IndexOf("'") >= 0 Then
                            PO_ErrMsg = strMsgKomoku _
                                        & "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        '使用可能文字のチェック
                        If Not Com06_IsCdVal(strWK) Then
                            PO_ErrMsg = strMsgKomoku _
                                        & "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        '桁数チェック
                        If strWK.Length > 6 Then     '6ﾊﾞｲﾄまで
                            ' The same reasoning as for the customer code applies: Length equals
                            ' bytes here, and 6 is the longest site code.
                            PO_ErrMsg = strMsgKomoku _
                                        & "が" & 6 & "ﾊﾞｲﾄを超えています" & Space(5) & "値 = " & strWK
                            Exit Try
                        End If
                        '全部数字だったら左ゼロ埋めの6桁にする
                        Try
                            ' NumberStyles.None accepts digits only, with no sign, spaces or
                            ' separators. "123" is padded to "000123", while "12A" or "-12" throws
                            ' and is kept as typed. Six digits cannot overflow Integer.
                            Dim intCd As Integer = Integer.Parse(strWK, System.Globalization.NumberStyles.None)
                            strWK = strWK.PadLeft(6, "0"c)
                        Catch ex As Exception
                            '何もしない
                        End Try
                        ' The lookup below then uses the padded form.
                        PO_Struct.CD = strWK

                        '得意先コード、現場コードが入っていれば既存レコードの検索
                        If PO_Struct.TOKSK_CD <> "" Then
                            'ロック
                            m_existMyRec = False
                            ' The lookup and lock use the padded code, so "123" and "000123" in
                            ' the file refer to the same record.
                            intRtn = m_clsGenba.FncLockMyRec(PO_Struct.TOKSK_CD, PO_Struct.CD, PO_ErrMsg, -1)
                            If intRtn = 0 Then
                                m_existMyRec = True
                                intRtn = m_clsGenba.GetOneGenba(PO_Struct.TOKSK_CD, PO_Struct.CD, PO_Struct, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                                If intRtn < 0 Then
                                    Exit Try
                                End If
                            Else
                                If intRtn = -150 Then
                                    m_existMyRec = False
                                Else
                                    Exit Try
                                End If
                            End If
                        End If

                    Case MyId.GENBA_NM1
                        strMsgKomoku = "現場名１ (" & CStr(ii + 1) & "列目) "
                        '現場名は必須項目
                        If strWK = "" Then
                            ' An empty value is an error only because the column is in the layout.
                            ' Leaving the column out keeps the placeholder or the loaded name.
                            PO_ErrMsg = "インポート項目に指定する場合、" _
                                        & strMsgKomoku & "は必ず値を指定してください"
                            Exit Try
                        End If

                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")

                        '長さで切る(半角100文字)
                        strWK = Com06_StrCut(strWK, 100, "L", False)

                        ' The apostrophe was turned into a full-width ’ above, so the row is kept
                        ' rather than rejected.
                        PO_Struct.NM1 = strWK

                        '現場略名に流用する場合、(名称なし)を設定するという処理と(名称なし)はありえないから差し替えるという処理が必要
                        If m_existIdRm = False Then
                            ' Example: with no short-name column, a 30-byte name 1 gives a short
                            ' name cut at 20 by Com06_StrCut. A nonblank short name already in
                            ' PO_Struct that is not the placeholder is left as it is.
                            If PO_Struct.RM.Trim = "(名称なし)" _
                                        Or PO_Struct.RM.Trim = "" Then
                                PO_Struct.RM = Com06_StrCut(strWK, 20, "L", False)
                            End If
                        End If

                    Case MyId.GENBA_NM2
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角100文字)
                        strWK = Com06_StrCut(strWK, 100, "L", False)

                        PO_Struct.NM2 = strWK

                    Case MyId.GENBA_RM
                        strMsgKomoku = "現場略名 (" & CStr(ii + 1) & "列目) "
                        '現場名は必須項目
                        If strWK = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" _
                                        & strMsgKomoku & "は必ず値を指定してください"
                            Exit Try
                        End If
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")

                        '長さで切る(半角20文字)
                        strWK = Com06_StrCut(strWK, 20, "L", False)

                        ' Set only when the column is present, and m_existIdRm then keeps name 1
                        ' from replacing it.
                        PO_Struct.RM = strWK


                    Case MyId.GENBA_KM
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角100文字)
                        strWK = Com06_StrCut(strWK, 100, "L", False)

                        PO_Struct.KM = strWK


                    Case MyId.POST_NO
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角8文字)
                        strWK = Com06_StrCut(strWK, 8, "L", False)

                        PO_Struct.POST_NO = strWK

                    Case MyId.ADR1
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角100文字)
                        strWK = Com06_StrCut(strWK, 100, "L", False)

                        PO_Struct.ADR1 = strWK

                    Case MyId.ADR2
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角100文字)
                        strWK = Com06_StrCut(strWK, 100, "L", False)

                        PO_Struct.ADR2 = strWK

                    Case MyId.TEL1, MyId.TEL2, MyId.TEL3
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角15文字)
                        strWK = Com06_StrCut(strWK, 15, "L", False)

                        ' The shared cut length of 15 applies first, and then the ID picks which
                        ' of the three fields receives the value.
                        Select Case m_arrID(ii)
                            Case MyId.TEL1
                                PO_Struct.TEL1 = strWK
                            Case MyId.TEL2
                                PO_Struct.TEL2 = strWK
                            Case MyId.TEL3
                                PO_Struct.TEL3 = strWK
                        End Select

                    Case MyId.MAIL1, MyId.MAIL2, MyId.MAIL3
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角50文字)
                        strWK = Com06_StrCut(strWK, 50, "L", False)

                        ' As with the phone numbers, all three mail columns share the 50 limit and
                        ' the ID picks the target field.
                        Select Case m_arrID(ii)
                            Case MyId.MAIL1
                                PO_Struct.MAIL1 = strWK
                            Case MyId.MAIL2
                                PO_Struct.MAIL2 = strWK
                            Case MyId.MAIL3
                                PO_Struct.MAIL3 = strWK
                        End Select

                    Case MyId.GOTANTOU
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角20文字)
                        strWK = Com06_StrCut(strWK, 20, "L", False)

                        PO_Struct.GOTANTOU = strWK

                    Case MyId.BIKOU
                        '半角'（シングルクォーテーション）は入れられない
                        strWK = strWK.Replace("'", "’")
                        '長さで切る(半角40文字)
                        strWK = Com06_StrCut(strWK, 40, "L", False)

                        PO_Struct.BIKOU = strWK

                    ' Only an exact match with the numeric text of Siyou_Siyousi or
                    ' Siyou_SiyouSaki passes, so the CInt conversion below always receives one of
                    ' those two strings.
                    Case MyId.SIYO_KBN
                        '使用区分の値の確認
                        If strWK <> CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) _
                                    And strWK <> CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) Then
                            PO_ErrMsg = "使用区分 (" & CStr(ii + 1) & "列目) に " _
                                        & CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) & "," & CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) _
                                        & " 以外の値が指定されています"
                            Exit Try
                        End If

                        PO_Struct.SIYO_KBN = CType(CInt(strWK), FKDef.genmSiyoKbn)

                    ' A layout ID not handled above, including ListEnd, stops the import.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        Exit Try
                End Select
            Next ii

            '対象レコードがある場合
            If m_existMyRec = True Then
                ' An update sets only the maintenance time, while an insert also sets the
                ' registration time. Both times come from GetSvrTime on the main connection.
                PO_Struct.MNT_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
                PO_Struct.KousinSiji = MstDef.defKousin.Upd
            Else
                PO_Struct.MNT_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = FK01.gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = FK01.gstrInpMan
                PO_Struct.KousinSiji = MstDef.defKousin.Add
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name

        End Try

        Return intRet

    End Function
    '------------------------------------------------------------------------------
    '　機能：更新処理
    '　引数：I:PI_Struct   ：登録内容
    '　　　　O:PO_ErrMsg   ：エラーメッセージ
    '　戻値：INTEGER   0  ：正常
    '　　　　　　　　　-255 ：エラー
    '------------------------------------------------------------------------------
    Private Function Kousin(ByRef PI_Struct As gtypGenba,
                            ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255    '戻り値


        Try
            PO_ErrMsg = ""
            ' Add inserts. Any other value updates, and CheckDataLine sets only Add or Upd.
            If PI_Struct.KousinSiji = MstDef.defKousin.Add Then
                '新規登録
                If m_clsGenba.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                ' The counters are incremented per written row before commit. After a rollback
                ' they still hold the rows written up to the failure.
                m_insCnt += 1
            Else
                'ロックしていれば更新
                If m_clsGenba.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    Exit Try
                End If
                ' Updated rows are counted separately from inserted rows.
                m_updCnt += 1
            End If

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name

        End Try

        Return intRet

    End Function
    ''' <summary>
    ''' Rebuilds PO_ListView with one item for each selectable import column, giving each a display
    ''' name and a tooltip with its limit. Returns 0, or -255 if the list is Nothing or an exception
    ''' occurs.
    ''' </summary>
    Public Function SetListGenbaItem(ByRef PO_ListView As System.Windows.Forms.ListView,
                                     ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255    '戻り値

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            ' Clearing first makes a repeated call rebuild the list instead of adding to it.
            PO_ListView.Items.Clear()

            Dim lstItem As System.Windows.Forms.ListViewItem
            ' Items follow enum order. The customer and site codes are not offered here.
            For i As Integer = 0 To CInt(MyId.ListEnd - 1)
                lstItem = New System.Windows.Forms.ListViewItem
                If True Then
                    Select Case CType(i, MyId)
                        Case MyId.TOKSK_CD
                            ' Continue For skips the Tag and Add steps, so both code IDs are left
                            ' out and 16 items are added.
                            Continue For

                        Case MyId.GENBA_CD
                            Continue For

                        Case MyId.GENBA_NM1
                            lstItem.Text = "現場名１"
                            ' The byte limits in these tooltips match the cut lengths in
                            ' CheckDataLine and must change with them.
                            lstItem.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"

                        Case MyId.GENBA_NM2
                            lstItem.Text = "現場名２"
                            lstItem.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"

                        Case MyId.GENBA_RM
                            lstItem.Text = "現場略名"
                            lstItem.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"


                        Case MyId.GENBA_KM
                            lstItem.Text = "現場カナ名"
                            lstItem.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"

                        Case MyId.POST_NO
                            lstItem.Text = "郵便番号"
                            lstItem.ToolTipText &= vbCrLf & 8 & " ﾊﾞｲﾄまで"

                        Case MyId.ADR1
                            lstItem.Text = "住所１"
                            lstItem.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                        Case MyId.ADR2
                            lstItem.Text = "住所２"
                            lstItem.ToolTipText &= vbCrLf & 100 & " ﾊﾞｲﾄまで"

                        Case MyId.TEL1
                            lstItem.Text = "連絡先１"
                            lstItem.ToolTipText &= vbCrLf & 15 & " ﾊﾞｲﾄまで"

                        Case MyId.TEL2
                            lstItem.Text = "連絡先２"
                            lstItem.ToolTipText &= vbCrLf & 15 & " ﾊﾞｲﾄまで"

                        Case MyId.TEL3
                            lstItem.Text = "連絡先３"
                            lstItem.ToolTipText &= vbCrLf & 15 & " ﾊﾞｲﾄまで"

                        Case MyId.MAIL1
                            lstItem.Text = "メールアドレス１"
                            lstItem.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"

                        Case MyId.MAIL2
                            lstItem.Text = "メールアドレス２"
                            lstItem.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"

                        Case MyId.MAIL3
                            lstItem.Text = "メールアドレス３"
                            lstItem.ToolTipText &= vbCrLf & 50 & " ﾊﾞｲﾄまで"

                        Case MyId.GOTANTOU
                            lstItem.Text = "先方担当者"
                            lstItem.ToolTipText &= vbCrLf & 20 & " ﾊﾞｲﾄまで"

                        Case MyId.BIKOU
                            lstItem.Text = "備考"
                            lstItem.ToolTipText &= vbCrLf & 40 & " ﾊﾞｲﾄまで"

                        Case MyId.SIYO_KBN
                            lstItem.Text = "使用区分"
                            lstItem.ToolTipText &= vbCrLf & "数字を指定"
                            lstItem.ToolTipText &= vbCrLf & "0:使用しない　1:使用する"

                    End Select
                    ' Tag holds the MyId value as an Integer, so a selected item maps back to a
                    ' column ID.
                    lstItem.Tag = CInt(i)
                    ' For example, the short-name item has Tag 4, which is the GENBA_RM value that
                    ' GetOtherMaster looks for in m_arrID.
                    PO_ListView.Items.Add(lstItem)
                End If
            Next i

            intRet = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name

        End Try

        Return intRet

    End Function

End Module
