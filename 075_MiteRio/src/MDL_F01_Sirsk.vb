Option Explicit On

Imports System.Linq
Imports System.IO.File
Imports System.Text
Imports System.Collections.Generic
Imports ORMDB.MyFunction

Module MDL_F01_Sirsk
    ''' <summary>
    ''' Program id passed to FK01_GetKengen, which looks up the signed-in user's rights for this
    ''' import. Import_Sirsk checks the add and edit rights that come back before it reads any file.
    ''' </summary>
    Private Const C_PG_ID As String = "M42"    '自身のPGID

    '仕入先マスタインポート用"M42_Sirsk"
    Private m_clsSirsk As CLS_M42_Sirsk

    ''' <summary>
    ''' Office master access. GetOtherMaster creates it only when a JIGYOU_CD column is imported.
    ''' Only the JIGYOU_CD case in CheckDataLine reads the list it fills.
    ''' </summary>
    Private m_clsJigyou As CLS_M20_Jigyou

    ''' <summary>
    ''' Payment-method master access. GetMasterList_NeedAlways creates it on every import, because
    ''' the default payment code always has to be picked from its list.
    ''' </summary>
    Private m_clsKaisyu As CLS_M23_Kaisyu

    ''' <summary>
    ''' Account master access. GetOtherMaster creates it only when a KOZA_CD column is imported.
    ''' </summary>
    Private m_clsKoza As CLS_M24_Koza

    ''' <summary>
    ''' Staff master access. It is created on every import, because the staff list is needed
    ''' whenever an EIG_TNT_CD column is checked.
    ''' </summary>
    Private m_clsTanto As CLS_M29_Tanto

    ''' <summary>
    ''' Customer master access. GetOtherMaster creates it only when a SOUSAI_TOKSK_CD column is
    ''' imported.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk

    ''' <summary>
    ''' Supplier-category master access. It is created on every import, and the SIRSK_BNR_CD case
    ''' checks codes against the list it fills.
    ''' </summary>
    Private m_clsSirskBnr As CLS_M41_SirskBnr


    ''' <summary>
    ''' These lists are filled by the Get methods of the master objects above. CheckDataLine
    ''' searches them in order and compares each record's trimmed code with the cell value as exact,
    ''' case-sensitive text. An empty list makes every non-empty code for that column fail.
    ''' </summary>
    Private m_lstJigyou As New List(Of CLS_M20_Jigyou.gtypJigyou)
    Private m_lstKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
    Private m_lstKoza As New List(Of CLS_M24_Koza.gtypKoza)
    Private m_lstTanto As New List(Of CLS_M29_Tanto.gtypTanto)
    Private m_lstSirskBnr As New List(Of MstDef.gtypBnr)
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)

    ''' <summary>
    ''' Holds its value across calls to CheckDataLine. The SIRSK_CD case sets it for each row, and
    ''' the end of CheckDataLine reads it to choose between update and insert stamping.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' True when the column layout in m_arrID includes a SIRSK_RM column. GetOtherMaster sets it.
    ''' When it is False, the SIRSK_NM1 case derives the short name from the name.
    ''' </summary>
    Private m_existIdRm As Boolean
    ''' <summary>
    ''' True when the layout includes a YAYOI_HJO column. GetOtherMaster sets it. When it is False,
    ''' the SIRSK_NM1 case may copy the name into YAYOI_HJO.
    ''' </summary>
    Private m_existIdYayoiHjo As Boolean
    ''' <summary>
    ''' GetMasterList_NeedAlways picks this value on every import. CheckDataLine then seeds both
    ''' payment-method fields of each row with it.
    ''' </summary>
    Private m_defaultKaisyuCd As String = ""

    ''' <summary>
    ''' Members are numbered by position. SetListSirskItem stores the value as the list item Tag,
    ''' CheckDataLine dispatches on it, and ListEnd must stay last. A new member needs a Case in
    ''' CheckDataLine, or every row that uses it fails.
    ''' </summary>
    Private Enum MyId
        ''' <summary>
        ''' Has value 0. The first pass in Import_Sirsk looks for this id in m_arrID to collect each
        ''' row's supplier code into m_arrCd.
        ''' </summary>
        SIRSK_CD
        SIRSK_NM1
        SIRSK_NM2
        KEISYO_NM
        SIRSK_RM
        POST_NO
        ADR1
        ADR2
        TELNO
        FAXNO
        MAIL
        URL
        SIRSK_KM
        GOTANTOU
        EIG_TNT_CD
        JIGYOU_CD           '事業所コード
        SIHSK_CD
        SIME_TYPE
        KAISYU_CD_TUDO
        SIME_YMD1
        KAISYU_CD1
        GENKAKE_FL
        TESUURYO_FL
        TEGATA_SITE
        SIRSK_SYUBETU
        KNG_HSU_FL
        TAX_PROC_FL
        TAX_HSU_FL
        KOZA_CD             '口座コード
        YAYOI_HJO           '弥生補助
        BUGYO_TORISK        '奉行取引先
        DAIJIN_HJO          '大臣補助
        SOUSAI_TOKSK_CD     '相殺得意先
        TKA_SYURUI          '単価種類
        TKA_KAKE_RATE       '販売単価掛率
        CHU_PRN_FL          '注文書印刷
        SIRSK_BNR_CD        '分類コード
        SIRSK_KBN1          '区分1
        SIRSK_KBN2          '区分2
        SIRSK_KBN3          '区分3
        SIRSK_KBN4          '区分4
        SIRSK_KBN5          '区分5
        BIKOU               '備考
        BIKOU2              '備考2
        BIKOU3              '備考3
        SIYO_KBN            '使用区分
        FB_FL               'FB作成区分
        FB_BANK_CD          'FB取引銀行番号
        FB_BANK_NM          'FB銀行名
        FB_BANK_KN          'FB銀行カナ
        FB_SITEN_CD         'FB銀行支店番号
        FB_SITEN_NM         'FB銀行支店名
        FB_SITEN_KN         'FB銀行支店カナ
        FB_KOZA_NO          'FB口座番号
        FB_KOZA_SYU         'FB口座種別
        FB_KOZA_KN          'FB口座名義カナ
        FB_TAKO_FL          '自社口座関係
        FB_TESURYO_FL       'FB手数料計算区分
        FB_TESURYO          'FB手数料
        FB_FURI_HOU_FL      'FB振込方法
        ''' <summary>
        ''' This is one past the last real column id. SetListSirskItem loops from 0 to ListEnd - 1,
        ''' so ListEnd itself never becomes a list item or a dispatch case.
        ''' </summary>
        ListEnd             '最後の番号
    End Enum

    '
    ' 機能      : 仕入先マスタインポート用"M42_Sirsk"
    '
    ' 返り値    : 0=正常終了/マイナス=エラー
    '
    Public Function Import_Sirsk(ByVal PI_FilePath As String, ByVal PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNCTION_NAME As String = "MDL_F01_Sirsk.Import_Sirsk"

        Dim intRtn As Integer
        ' The return value starts at -255, so every GoTo ExitPath taken before the final
        ' assignment reports failure. The Finally block also reads this value to decide whether to
        ' roll back. Only the line after Commit sets it to 0.
        Import_Sirsk = -255
        ' Tracks whether a transaction is open. Finally rolls back only a transaction that
        ' BeginTrans actually started and Commit has not yet closed.
        Dim blnTran As Boolean = False

        Try

            PO_ErrMsg = ""
            ' Kousin increments these counters once per inserted or updated row. Resetting them
            ' here makes them count only the rows of this call.
            m_insCnt = 0
            m_updCnt = 0

            'アクセス者権限持ってる？
            Dim intKengen As Integer
            ' A negative return ends the import, and PO_ErrMsg keeps whatever FK01_GetKengen put
            ' in it. The rights bits in intKengen are only tested after a non-negative return.
            intRtn = FK01_GetKengen(C_PG_ID, gstrInpMan, intKengen, PO_ErrMsg)
            If intRtn < 0 Then GoTo ExitPath
            ' Both rights are required because one file may both add and update suppliers.
            If Not (FK01_Kengen_CanAdd(intKengen) And _
                  FK01_Kengen_CanEdit(intKengen)) Then
                PO_ErrMsg = "仕入先登録の追加、変更権限がありません"
                GoTo ExitPath
            End If


            ' Only the exact empty string is rejected here. A path of blanks reaches ReadAllLines,
            ' which throws, and the Catch below turns that exception into the message.
            If PI_FilePath = "" Then
                PO_ErrMsg = "仕入先マスタインポートのファイルパスが指定されていません"
                GoTo ExitPath
            End If

            m_frmSyori.SetBarValue(1, 0, 0)    'インポートファイル数のプログレスバー

            ' ファイル一括読み込み
            Dim strLineArr() As String
            ' 0 selects code page 932 (Shift-JIS); any other value selects UTF-8. The whole file
            ' is read into memory at once.
            If m_txtCharactorCode = 0 Then
                strLineArr = ReadAllLines(PI_FilePath, Encoding.GetEncoding(932))
            Else
                strLineArr = ReadAllLines(PI_FilePath, Encoding.GetEncoding("utf-8"))
            End If
            m_frmSyori.CountUp(0)    'プログレスバーをひとつ進める
            ' DoEvents lets a click on the cancel button be handled. Cancel is checked after every
            ' step, and once the transaction is open a cancel rolls back.
            System.Windows.Forms.Application.DoEvents()
            ' This cancel check repeats after every unit of work that follows. At this point no
            ' transaction exists yet, so a cancel simply returns -255.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If

            '処理に必要なマスタを取得
            intRtn = GetMasterList_NeedAlways(PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo ExitPath
            End If

            'インポート項目によって取得先が異なるマスタを取得
            intRtn = GetOtherMaster(PO_ErrMsg)
            If intRtn <> 0 Then
                GoTo ExitPath
            End If

            'CSVの行数分進めるプログレスバー
            m_frmSyori.SetBarValue(strLineArr.Length * 2, 0, 0)
            ' インポート後マスタ再読み込み用のコード一時記憶用
            m_arrCd.Clear()

            'ファイル内全行について処理を行う
            For intLp As Integer = PI_IdLineNo To strLineArr.Length() - 1

                Dim strArr() As String = Nothing

                strArr = strLineArr(intLp).Split(CChar(vbTab))

                '末尾のTab重要
                If m_txtSeparator = 0 Then
                    strArr = strLineArr(intLp).Split(CChar(vbTab))
                Else
                    strArr = strLineArr(intLp).Split(CChar(","))
                End If


                '要素の数
                If strArr.Length < m_arrID.Count Then
                    PO_ErrMsg = "ファイルの項目数が足りません"
                    GoTo ExitPath
                End If

                'コードを見つける
                For j As Integer = 0 To m_arrID.Count - 1
                    Dim s As String
                    strArr(j) = strArr(j).Trim()
                    ' 先頭と末尾のダブルクオォーテーション削除
                    s = strArr(j).Trim()
                    If s <> "" Then
                        ' Only one leading and one trailing double quote are removed. Quotes are
                        ' not parsed, so a separator inside a quoted value still splits it.
                        If s.Substring(0, 1) = """" Then
                            s = s.Substring(1)
                        End If
                        If s <> "" AndAlso s.Substring(s.Length - 1, 1) = """" Then
                            s = s.Substring(0, s.Length - 1)
                        End If
                    End If

                    ' m_arrID maps file column positions to MyId values. Example: m_arrID =
                    ' {SIRSK_CD, SIRSK_NM1} makes column 1 the code and column 2 the name.
                    Dim intMyId As Integer = m_arrID(j)

                    ' Only the first supplier-code column is collected, and a row without one adds
                    ' nothing.
                    Select Case intMyId
                        Case MyId.SIRSK_CD
                            ' The code is stored after trimming and quote removal but before any
                            ' validation. An empty or malformed code is therefore collected too,
                            ' and the check pass rejects such rows later.
                            m_arrCd.Add(s)
                            Exit For
                    End Select
                Next j
                m_frmSyori.CountUp(3)    'プログレスバーをひとつ進める
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitPath
                End If
            Next


            '各行のデータチェックを行い、マスタ登録用構造体を作成する
            'データの更新のみ、マスタへの登録は一時待避し最後に行う
            Dim col As New ArrayList

            '変更内容をDBに登録する
            'トランザクション開始
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo ExitPath
            End If
            ' Set only after BeginTrans succeeds. From here on, any failure or cancel that reaches
            ' ExitPath leaves the return at -255, and Finally rolls back.
            blnTran = True

            For intLp As Integer = PI_IdLineNo To strLineArr.Length() - 1
                ' A fresh record for each row. CheckDataLine fills it through ByRef, and for an
                ' existing supplier it replaces the record entirely with the stored data.
                Dim gtyp As New CLS_M42_Sirsk.gtypSirsk

                ' CheckDataLine re-splits the raw line itself. It receives intLp so that its
                ' duplicate prompts can name the 1-based line.
                intRtn = CheckDataLine(intLp, strLineArr(intLp), gtyp, PO_ErrMsg)
                If intRtn <> 0 Then
                    ' -100 means the user answered No to a duplicate-code prompt. PO_ErrMsg is
                    ' empty then, so no line number is added and the import ends without error
                    ' text.
                    If intRtn <> -100 Then
                        ' Example: a failure at intLp = 4 produces "5行目", a line break, and then
                        ' the column's own message.
                        PO_ErrMsg = CStr(intLp + 1) & "行目" & vbCrLf & PO_ErrMsg
                    End If
                    GoTo ExitPath
                End If


                ' Every error that FncErrCheck reports is listed, one per line. The import stops
                ' at the first failing row.
                Dim fncRtn As List(Of MstDef.gtypMstErrCheck) = m_clsSirsk.FncErrCheck(gtyp, PO_ErrMsg)
                If fncRtn.Count <> 0 Then
                    PO_ErrMsg = CStr(intLp + 1) & "行目" & vbCrLf & "登録前チェックでエラー"

                    For i As Integer = 0 To fncRtn.Count - 1
                        PO_ErrMsg = PO_ErrMsg + vbCrLf & "・" & fncRtn(i).ErrMsg
                    Next

                    GoTo ExitPath
                End If

                ' Writes wait until every row has passed both checks.
                col.Add(New Product_Sk(gtyp))
                m_frmSyori.CountUp(3)    'プログレスバーをひとつ進める
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitPath
                End If
            Next

            ' Sorts by OYA_FL, higher value first (see Product_Sk.CompareTo). ArrayList.Sort is
            ' not stable, so rows with the same OYA_FL are not written in file order.
            col.Sort()

            ' With no data rows, nothing is written, but the empty transaction is still committed
            ' and the import returns 0.
            If col.Count > 0 Then
                ' The bar is re-sized to one step per row to be written.
                m_frmSyori.SetBarValue(col.Count, 0, 0)
                For Each obj As Product_Sk In col
                    Dim gtyp As New CLS_M42_Sirsk.gtypSirsk
                    gtyp = obj.gtypSirsk

                    intRtn = Kousin(gtyp, PO_ErrMsg)
                    If intRtn <> 0 Then
                        ' Write errors are prefixed with the supplier code instead of a line
                        ' number, because the sort has changed the row order.
                        PO_ErrMsg = "ｺｰﾄﾞ[" & gtyp.CD & "] " & vbCrLf & PO_ErrMsg
                        GoTo ExitPath
                    End If
                    m_frmSyori.CountUp(4)    'プログレスバーをひとつ進める
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo ExitPath
                    End If
                Next
            End If

            'トランザクション終了
            gcnnMain.Commit()
            blnTran = False

            ' This is the only place that sets success. The Finally block reads it together with
            ' blnTran.
            Import_Sirsk = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function, so the message names this method
            ' rather than the place the exception was thrown.
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                                stack.GetMethod().Name

            ' Leaves through ExitPath with the return still at -255. Finally runs on the way out,
            ' so a transaction that was open is rolled back.
            GoTo ExitPath

        Finally
            'エラーでトランザクション中
            If Import_Sirsk <> 0 And blnTran Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try

' The function returns whatever Import_Sirsk holds when control arrives here.
ExitPath:

    End Function

    ''' <summary>
    ''' Creates m_clsSirsk, loads the payment-method, staff and supplier-category lists, and then
    ''' picks m_defaultKaisyuCd. It returns 0 on success, or -255 on a failed load, a missing master
    ''' or a cancel, with PO_ErrMsg set except on a plain callee failure.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNCTION_NAME As String = "MDL_F01_Sirsk.GetMasterList_NeedAlways"

        Dim intRtn As Integer
        GetMasterList_NeedAlways = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(3, 0, 0)


            '仕入先マスタインポート用"M42_Sirsk"
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)
            m_frmSyori.CountUp(1)    'プログレスバーをひとつ進める
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If

            '処理に必要なマスタ"M23_Kaisyu"（回収・決済マスタ）取得
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            ' A negative return ends with the callee's message in PO_ErrMsg. A return of 15 ends
            ' with an explicit message, because the default-code pick below needs at least one
            ' record.
            intRtn = m_clsKaisyu.GetKaisyu(m_lstKaisyu, PO_ErrMsg, "", 0D)
            If intRtn < 0 Then
                GoTo ExitPath
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "回収方法が１つも登録されていないので仕入先登録はできません"
                GoTo ExitPath
            End If
            m_frmSyori.CountUp(1)    'プログレスバーをひとつ進める
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If

            m_clsTanto = New CLS_M29_Tanto(gcnnMain)
            ' The same return handling as the payment-method load. With no staff records, no
            ' EIG_TNT_CD value could ever pass its check.
            intRtn = m_clsTanto.GetTanto(m_lstTanto, PO_ErrMsg)
            If intRtn < 0 Then
                GoTo ExitPath
            ElseIf intRtn = 15 Then
                PO_ErrMsg = "担当者が１つも登録されていないので仕入先登録はできません"
                GoTo ExitPath
            End If
            m_frmSyori.CountUp(1)    'プログレスバーをひとつ進める
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If

            m_clsSirskBnr = New CLS_M41_SirskBnr(gcnnMain)
            ' Unlike the two loads above, an empty category list is accepted. A non-empty
            ' SIRSK_BNR_CD cell then fails for every row.
            intRtn = m_clsSirskBnr.GetSirskBnr(m_lstSirskBnr, PO_ErrMsg)
            If intRtn < 0 Then
                GoTo ExitPath
            End If
            m_frmSyori.CountUp(1)    'プログレスバーをひとつ進める
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitPath
            End If

            Dim exist As Boolean = False
            'デフォルトコードをnormal登録にしていい？
            m_defaultKaisyuCd = ""
            ' A payment-method record whose trimmed code is empty is preferred as the default.
            For index As Integer = 0 To m_lstKaisyu.Count - 1
                ' Example: trimmed codes "", "01" match the empty default, which stays ""; codes
                ' "01", "02" give no match, so the first code "01" becomes the default.
                If m_lstKaisyu(index).KAISYU_CD.Trim = m_defaultKaisyuCd Then
                    exist = True
                    Exit For
                End If
            Next
            '空文字コードで登録がなければ１件目をデフォルトにする
            If exist = False Then
                ' Index 0 exists here because a return of 15 above, treated as no codes
                ' registered, has already stopped the import.
                m_defaultKaisyuCd = m_lstKaisyu(0).KAISYU_CD.Trim
            End If

            GetMasterList_NeedAlways = 0

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                                stack.GetMethod().Name
        End Try

ExitPath:

    End Function

    '注意しないこの関数はシート上のインポートする項目の初期設定になるもの以外のマスタを取得する
    Private Function GetOtherMaster(ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNCTION_NAME As String = "MDL_F01_Sirsk.GetOtherMaster"

        GetOtherMaster = -255

        Try
            PO_ErrMsg = ""

            ' Reset on every call, so flags from an earlier column layout do not carry over into
            ' this import.
            m_existIdRm = False
            m_existIdYayoiHjo = False

            'このメソッドではシートの項目設定で使用される可能性のあるものをマスタ取得する
            For i As Integer = 0 To m_arrID.Count - 1
                If m_arrID(i) = MyId.SIRSK_RM Then
                    m_existIdRm = True
                End If
                If m_arrID(i) = MyId.YAYOI_HJO Then
                    m_existIdYayoiHjo = True
                End If

                Select Case m_arrID(i)
                    'インポート項目によって取得先が異なるマスタを取得      
                    Case MyId.JIGYOU_CD
                        ' Each of these lists is loaded only when its column is imported, because
                        ' only that column's case in CheckDataLine reads it.
                        m_clsJigyou = New CLS_M20_Jigyou(gcnnMain)
                        If m_clsJigyou.GetJigyou(m_lstJigyou, PO_ErrMsg) < 0 Then
                            GoTo ExitPath
                        End If
                    Case MyId.KOZA_CD
                        m_clsKoza = New CLS_M24_Koza(gcnnMain)
                        If m_clsKoza.GetKoza(m_lstKoza, PO_ErrMsg) < 0 Then
                            GoTo ExitPath
                        End If
                    Case MyId.SOUSAI_TOKSK_CD
                        m_clsToksk = New CLS_M32_Toksk(gcnnMain)
                        If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then
                            GoTo ExitPath
                        End If
                End Select
            Next

            GetOtherMaster = 0

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                                stack.GetMethod().Name
        End Try

ExitPath:

    End Function
    '１行分のデータチェックを行う
    '１行次の処理に使う構造体を作成する
    Private Function CheckDataLine(ByVal PI_LineNo As Integer, ByVal PI_Line As String, _
                                   ByRef PO_Struct As CLS_M42_Sirsk.gtypSirsk, _
                                   ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNCTION_NAME As String = "MDL_F01_Sirsk.CheckDataLine"

        Dim intRtn As Integer
        CheckDataLine = -255
        ' Used to detect full-width characters. GetByteCount equals Length only when every
        ' character takes one byte. Example: "AB1" gives 3 bytes for 3 characters and passes; "Ａ1"
        ' gives 3 bytes for 2 characters and fails.
        Dim encSjis As Encoding = Encoding.GetEncoding("Shift_JIS")

        Try
            PO_ErrMsg = ""
            ' These defaults only survive for new suppliers: placeholder names, the default
            ' payment-method codes, and the logged-in user's staff and office codes.
            PO_Struct.Initialize(False)
            PO_Struct.Initialize(True)
            PO_Struct.NM1 = "(名称なし)"
            ' The short-name placeholder is also the marker that the SIRSK_NM1 case looks for when
            ' it decides whether to derive the short name from the name.
            PO_Struct.RM = "(名称なし)"
            ' m_defaultKaisyuCd comes from GetMasterList_NeedAlways. It is the empty code if one
            ' is registered, otherwise the first code in the list.
            PO_Struct.KAISYU_CD1 = m_defaultKaisyuCd
            PO_Struct.KAISYU_CD_TUDO = m_defaultKaisyuCd
            'これは新規登録のときのみデフォルトの人を設定
            PO_Struct.EIG_TNT_CD = gstrInpMan
            ' The office code defaults to the logged-in office, gstrInpJigyou, the same way the
            ' staff code defaults to the logged-in user.
            PO_Struct.JIGYOU_CD = gstrInpJigyou

            Dim arrLine() As String = Nothing

            '末尾のTab重要
            If m_txtSeparator = 0 Then
                arrLine = PI_Line.Split(CChar(vbTab))
            Else
                arrLine = PI_Line.Split(CChar(","))
            End If

            '要素の数
            If arrLine.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                GoTo ExitPath
            End If

            Dim s As String
            'コードを見つける
            For i As Integer = 0 To m_arrID.Count - 1

                arrLine(i) = arrLine(i).Trim
                ' 先頭と末尾のダブルクオォーテーション削除
                s = arrLine(i).Trim()
                If s <> "" Then
                    If s.Substring(0, 1) = """" Then
                        s = s.Substring(1)
                    End If
                    If s <> "" AndAlso s.Substring(s.Length - 1, 1) = """" Then
                        s = s.Substring(0, s.Length - 1)
                    End If
                End If

                Dim intMyId As Integer = m_arrID(i)

                Select Case intMyId

                    Case MyId.SIRSK_CD
                        Dim errItemName As String
                        errItemName = "仕入先コード (" & CStr(i + 1) & "列目) "
                        ' The code column must not be blank. Without a code, a row can neither be
                        ' looked up for update nor inserted.
                        If s = "" Then
                            'インポート項目にしたのに指定されていない場合エラー
                            PO_ErrMsg = errItemName & "が指定されていません"
                            GoTo ExitPath
                        End If

                        '半角英数のみ可
                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' Name columns convert a half-width quote to a full-width one. Code
                        ' columns such as this one reject it instead.
                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("*") >= 0 Or _
                            s.IndexOf("/") >= 0 Or _
                            s.IndexOf("!") >= 0 Or _
                            s.IndexOf("#") >= 0 Or _
                            s.IndexOf("&") >= 0 Or _
                            s.IndexOf("?") >= 0 Or _
                            s.IndexOf("@") >= 0 Or _
                            s.IndexOf("(") >= 0 Or _
                            s.IndexOf(")") >= 0 Or _
                            s.IndexOf("<") >= 0 Or _
                            s.IndexOf(">") >= 0 Or _
                            s.IndexOf("[") >= 0 Or _
                            s.IndexOf("]") >= 0 Or _
                            s.IndexOf("「") >= 0 Or _
                            s.IndexOf("」") >= 0 Or _
                            s.IndexOf("{") >= 0 Or _
                            s.IndexOf("}") >= 0 Or _
                            s.IndexOf("【") >= 0 Or _
                            s.IndexOf("】") >= 0 Or _
                            s.IndexOf("|") >= 0 Or _
                            s.IndexOf("~") >= 0 Or _
                            s.IndexOf("`") >= 0 Or _
                            s.IndexOf("^") >= 0 Or _
                            s.IndexOf("_") >= 0 Or _
                            s.IndexOf("=") >= 0 Or _
                            s.IndexOf(":") >= 0 Or _
                            s.IndexOf(";") >= 0 Then

                            PO_ErrMsg = errItemName + "に下記いずれかの使用禁止記号が入っています" + vbCrLf + _
                                        "* / ! # & ? @  () <> [] 「」{} 【】| ~ ` ^ _ = : ; " + vbCrLf + _
                                        "値 = " + s
                            GoTo ExitPath
                        End If

                        ' The symbol check above runs first, so a code containing one of those
                        ' symbols gets the more specific message. Com06_IsCdVal then enforces the
                        ' allowed set named in this message.
                        If Com06_IsCdVal(s) = False Then
                            PO_ErrMsg = errItemName + "に a～z、A～Z、0～9および、半角記号（+ - $ % \ , .）以外の文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' The byte check above makes length equal bytes, so 14 characters means 14
                        ' bytes.
                        If s.Length() > 14 Then
                            PO_ErrMsg = errItemName + "が" + "14" + "ﾊﾞｲﾄを超えています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        PO_Struct.CD = s
                        ' The payer defaults to the supplier itself. A SIHSK_CD column placed
                        ' before the code column is overwritten here. Its check also compares
                        ' against PO_Struct.CD, so it only takes effect after the code column.
                        PO_Struct.SIHSK_CD = PO_Struct.CD

                        ' m_existMyRec is module state. It is decided per row here and read after
                        ' the column loop to choose between insert and update.
                        m_existMyRec = False
                        ' A return of 0 means the record exists and is then read in full. -150
                        ' means it does not exist and the row becomes an insert. Any other value
                        ' ends the row.
                        intRtn = m_clsSirsk.FncLockMyRec(PO_Struct.CD, PO_ErrMsg, -1)
                        If intRtn = 0 Then
                            m_existMyRec = True
                            intRtn = m_clsSirsk.GetOneSirsk(PO_Struct.CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
                            If intRtn < 0 Then
                                GoTo ExitPath
                            End If
                            ' For an existing supplier the whole record is replaced by the stored
                            ' data. This discards the defaults set at the top and every column
                            ' handled before the code column. Only columns after the code column
                            ' change an existing row. Fields with no column keep their stored
                            ' values.
                            PO_Struct = m_clsSirsk.myData
                        ElseIf intRtn = -150 Then
                            '新規
                            m_existMyRec = False
                        Else
                            GoTo ExitPath
                        End If

                    Case MyId.SIRSK_NM1
                        Dim errItemName As String
                        errItemName = "仕入先名１ (" & CStr(i + 1) & "列目) "
                        'インポート項目に指定する場合は必ず値を指定する
                        If s = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" + errItemName + "は必ず値を指定してください"
                            GoTo ExitPath
                        End If

                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")

                        ' バイト数カット
                        s = Com06_StrCut(s, 100, "L", False)

                        PO_Struct.NM1 = s
                        '電計領域からのコピーを想定
                        If m_existIdRm = False And (PO_Struct.RM.Trim = "(名称なし)" Or PO_Struct.RM.Trim = "") Then
                            PO_Struct.RM = Com06_StrCut(s, 20, "L", False)
                        End If

                        '弥生補助からのコピーを想定
                        If m_existIdYayoiHjo = False And PO_Struct.YAYOI_HJO.Trim = "" And _
                            gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                            '2024/4/4 弥生補助24バイトに短縮
                            PO_Struct.YAYOI_HJO = Com06_StrCut(s, 24, "L", False)
                        End If

                    ' A blank cell is accepted and clears the second name. The same holds for the
                    ' other free-text columns that have no emptiness check.
                    Case MyId.SIRSK_NM2
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")

                        ' バイト数カット
                        s = Com06_StrCut(s, 100, "L", False)

                        PO_Struct.NM2 = s

                    Case MyId.KEISYO_NM
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")

                        ' バイト数カット
                        s = Com06_StrCut(s, 4, "L", False)

                        PO_Struct.KEISYO_NM = s

                    Case MyId.SIRSK_RM
                        Dim errItemName As String
                        errItemName = "仕入先略名 (" & CStr(i + 1) & "列目) "
                        'インポート項目に指定する場合は必ず値を指定する
                        If s = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" + errItemName + "は必ず値を指定してください"
                            GoTo ExitPath
                        End If

                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")

                        ' バイト数カット
                        s = Com06_StrCut(s, 20, "L", False)

                        PO_Struct.RM = s

                    Case MyId.POST_NO
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 8, "L", False)

                        PO_Struct.POST_NO = s

                    Case MyId.ADR1
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 100, "L", False)

                        PO_Struct.ADR1 = s


                    Case MyId.ADR2
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 100, "L", False)

                        PO_Struct.ADR2 = s

                    Case MyId.TELNO
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 15, "L", False)
                        PO_Struct.TELNO = s
                    Case MyId.FAXNO
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 15, "L", False)
                        PO_Struct.FAXNO = s
                    Case MyId.MAIL
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 50, "L", False)
                        PO_Struct.MAIL = s
                    Case MyId.URL
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 50, "L", False)
                        PO_Struct.URL = s
                    Case MyId.GOTANTOU
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 20, "L", False)
                        PO_Struct.GOTANTOU = s

                    Case MyId.SIRSK_KM
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 100, "L", False)
                        PO_Struct.KM = s

                    ' A blank cell is rejected, so importing this column always sets an explicit
                    ' staff code. The code must match a trimmed code in m_lstTanto exactly.
                    Case MyId.EIG_TNT_CD

                        Dim errItemName As String
                        errItemName = "営業担当コード (" & CStr(i + 1) & "列目)  "
                        'インポート項目に指定する場合は必ず値を指定する
                        If s = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" + errItemName + "は必ず値を指定してください"
                            GoTo ExitPath
                        End If

                        Dim existRec As Boolean
                        existRec = False
                        Dim tanto As CLS_M29_Tanto.gtypTanto
                        For j As Integer = 0 To m_lstTanto.Count - 1
                            tanto = m_lstTanto(j)
                            If tanto.CD.Trim = s Then
                                existRec = True
                                Exit For
                            End If
                        Next
                        If existRec = False Then
                            PO_ErrMsg = errItemName + "に未登録のコードが指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If


                        PO_Struct.EIG_TNT_CD = s

                    Case MyId.JIGYOU_CD

                        Dim errItemName As String
                        errItemName = "事業所コード (" & CStr(i + 1) & "列目 ) "
                        ' A blank cell is rejected. The value must match a code in m_lstJigyou,
                        ' which GetOtherMaster loaded because this column is in the layout.
                        If s = "" Then
                            PO_ErrMsg = "項目IDを指定する場合、" + errItemName + "は必ず値を指定してください"
                            GoTo ExitPath
                        End If

                        Dim existRec As Boolean
                        existRec = False
                        Dim jigyou As CLS_M20_Jigyou.gtypJigyou
                        For ii As Integer = 0 To m_lstJigyou.Count - 1
                            jigyou = m_lstJigyou(ii)
                            If jigyou.CD.Trim = s Then
                                existRec = True
                                Exit For
                            End If
                        Next
                        If existRec = False Then
                            PO_ErrMsg = "事業所コード (" & CStr(i + 1) & "列目 ) に未登録のコードが指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        PO_Struct.JIGYOU_CD = s

                    Case MyId.SIHSK_CD

                        Dim errItemName As String
                        errItemName = "支払先コード (" & CStr(i + 1) & "列目)  "
                        'インポート項目に指定する場合は必ず値を指定する
                        If s = "" Then
                            PO_ErrMsg = "インポート項目に指定する場合、" + errItemName + "は必ず値を指定してください"
                            GoTo ExitPath
                        End If

                        '無駄にDBにアクセスしないように
                        If s <> PO_Struct.CD.Trim Then

                            intRtn = FK02.FK02_Search_Sihsk(s, False, FK02.FK02Siyokbn.SiyoAll, "")

                            ' Any nonzero return from FK02_Search_Sihsk, not just not-found, falls
                            ' through to the search of codes from this file.
                            If intRtn <> 0 Then

                                ' The code is not yet a payer in the database. It is still
                                ' accepted if it is a supplier code somewhere in this file, as
                                ' collected by the first pass in Import_Sirsk.
                                If m_arrCd.Count > 0 Then
                                    For ii As Integer = 0 To m_arrCd.Count - 1
                                        If s = m_arrCd(ii) Then
                                            GoTo SkipFk02
                                        End If
                                    Next
                                End If

                                PO_ErrMsg = errItemName + "に未登録のコードが指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                        End If
' Reached both after a successful database lookup and through the jump from a match in m_arrCd, so
' both paths store the value.
SkipFk02:
                        PO_Struct.SIHSK_CD = s

                    Case MyId.SIME_TYPE

                        ' Values are compared as text, so only exactly "0" or "2" passes.
                        ' Surrounding blanks are trimmed, but "00" or "0.0" is rejected. This
                        ' makes the CInt below unable to fail. The other flag columns follow the
                        ' same rule.
                        If s <> CStr(FKDef.genmSimeType.Getu) And s <> CStr(FKDef.genmSimeType.Tudo) Then
                            PO_ErrMsg = "締切形式 (" & CStr(i + 1) & "列目) に " & CStr(FKDef.genmSimeType.Getu) & "," & CStr(FKDef.genmSimeType.Tudo) & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.SIME_TYPE = CInt(s)

                    Case MyId.KAISYU_CD_TUDO

                        ' An empty cell stores an empty code, replacing the default set at the
                        ' top. Only a non-empty value is checked against the list.
                        If s <> "" Then
                            Dim existRec As Boolean
                            existRec = False
                            For ii As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(ii).KAISYU_CD.Trim = s Then
                                    existRec = True
                                    Exit For
                                End If
                            Next
                            If existRec = False Then
                                PO_ErrMsg = "支払方法コード都度支払用 (" & CStr(i + 1) & "列目) に未登録のコードが指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                        End If
                        PO_Struct.KAISYU_CD_TUDO = s

                    ' IsNumeric rejects a blank cell. No range check is done here. CInt rounds
                    ' halves to even: "15" stores 15, "12.5" stores 12 and "13.5" stores 14.
                    Case MyId.SIME_YMD1

                        Dim errItemName As String
                        errItemName = "締日1 (" & CStr(i + 1) & "列目) "

                        '数値かどうか
                        If IsNumeric(s) = False Then
                            PO_ErrMsg = errItemName + "が数値ではありません" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        PO_Struct.SIME_YMD1 = CInt(s)

                    Case MyId.KAISYU_CD1

                        ' An empty cell stores an empty code, replacing the default set at the
                        ' top. Only a non-empty value is checked against the list.
                        If s <> "" Then
                            Dim existRec As Boolean
                            existRec = False
                            For ii As Integer = 0 To m_lstKaisyu.Count - 1
                                If m_lstKaisyu(ii).KAISYU_CD.Trim = s Then
                                    existRec = True
                                    Exit For
                                End If
                            Next
                            If existRec = False Then
                                PO_ErrMsg = "支払方法コード１ (" & CStr(i + 1) & "列目) に未登録のコードが指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                        End If
                        PO_Struct.KAISYU_CD1 = s

                    Case MyId.GENKAKE_FL

                        Dim errItemName As String
                        errItemName = "現掛区分 (" & CStr(i + 1) & "列目) "

                        ' The same exact-text rule as the closing-type column. Example: "1" passes
                        ' for a matching enum value, while " 1" passes only because the cell was
                        ' trimmed earlier.
                        If s <> CStr(FKDef.genmGenKakeFl.Kake) And s <> CStr(FKDef.genmGenKakeFl.Genkin) Then
                            PO_ErrMsg = errItemName + "に " & CStr(FKDef.genmGenKakeFl.Kake) & "," & CStr(FKDef.genmGenKakeFl.Genkin) & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.GENKAKE_FL = CInt(s)

                    Case MyId.TESUURYO_FL

                        If s <> CStr(FKDef.genmTesuuryoFl.Touhou) And s <> CStr(FKDef.genmTesuuryoFl.Sakihou) Then
                            PO_ErrMsg = "手数料負担区分 (" & CStr(i + 1) & "列目) に " & CStr(FKDef.genmTesuuryoFl.Touhou) & "," & CStr(FKDef.genmTesuuryoFl.Sakihou) & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.TESUURYO_FL = CInt(s)

                    Case MyId.TEGATA_SITE

                        Dim errItemName As String
                        errItemName = "手形サイト (" & CStr(i + 1) & "列目) "

                        If IsNumeric(s) = False Then
                            PO_ErrMsg = errItemName + "が数値ではありません" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' CInt rounds before the range check, so "999.4" passes as 999 and "-0.4"
                        ' passes as 0.
                        If CInt(s) < 0 Or CInt(s) > 999 Then
                            PO_ErrMsg = errItemName + "が範囲外です(指定可能範囲　0～999)" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        PO_Struct.TEGATA_SITE = CInt(s)

                    Case MyId.SIRSK_SYUBETU

                        If s <> "0" And s <> "1" Then
                            PO_ErrMsg = "仕入先種別 (" & CStr(i + 1) & "列目) に " & 0 & "," & 1 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.SIRSK_SYUBETU = CInt(s)

                    ' Besides the three enum values, the literal texts "11" and "12" also pass and
                    ' are stored as those numbers.
                    Case MyId.KNG_HSU_FL

                        If s <> CStr(FKDef.genmKngHsuFl.Kirisute) And s <> CStr(FKDef.genmKngHsuFl.Kiriage) And s <> CStr(FKDef.genmKngHsuFl.Sisyagonyu) And _
                            s <> "11" And s <> "12" Then
                            PO_ErrMsg = "金額端数区分 (" & CStr(i + 1) & "列目) に " & _
                                CStr(FKDef.genmKngHsuFl.Kirisute) & "," & CStr(FKDef.genmKngHsuFl.Kiriage) & "," & CStr(FKDef.genmKngHsuFl.Sisyagonyu) & "," & 11 & "," & 12 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.KNG_HSU_FL = CInt(s)

                    Case MyId.TAX_PROC_FL

                        ' Four enum values pass, compared as their CStr text.
                        If s <> CStr(FKDef.genmTaxProcFl.Seikyu) And s <> CStr(FKDef.genmTaxProcFl.Denpyou) And s <> CStr(FKDef.genmTaxProcFl.DenUti) And s <> CStr(FKDef.genmTaxProcFl.Keisan_Sinai) Then
                            PO_ErrMsg = "税処理区分 (" & CStr(i + 1) & "列目) に " & _
                                CStr(FKDef.genmTaxProcFl.Seikyu) & "," & CStr(FKDef.genmTaxProcFl.Denpyou) & "," & CStr(FKDef.genmTaxProcFl.DenUti) & "," & CStr(FKDef.genmTaxProcFl.Keisan_Sinai) & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.TAX_PROC_FL = CInt(s)

                    Case MyId.TAX_HSU_FL

                        If s <> CStr(FKDef.genmTaxHsuFl.Kirisute) And s <> CStr(FKDef.genmTaxHsuFl.Kiriage) And s <> CStr(FKDef.genmTaxHsuFl.Sisyagonyu) Then
                            PO_ErrMsg = "税端数区分 (" & CStr(i + 1) & "列目) に " & CStr(FKDef.genmTaxHsuFl.Kirisute) & "," & CStr(FKDef.genmTaxHsuFl.Kiriage) & "," & CStr(FKDef.genmTaxHsuFl.Sisyagonyu) & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.TAX_HSU_FL = CInt(s)

                    Case MyId.KOZA_CD

                        ' An empty cell clears the account code. A non-empty value must be in
                        ' m_lstKoza, which GetOtherMaster loads only because this column is
                        ' imported.
                        If s <> "" Then
                            Dim existRec As Boolean
                            existRec = False
                            For ii As Integer = 0 To m_lstKoza.Count - 1
                                If m_lstKoza(ii).CD.Trim = s Then
                                    existRec = True
                                    Exit For
                                End If
                            Next
                            If existRec = False Then
                                PO_ErrMsg = "口座コード (" & CStr(i + 1) & "列目) に未登録のコードが指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                        End If
                        PO_Struct.KOZA_CD = s

                    Case MyId.YAYOI_HJO

                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        ' バイト数カット
                        s = Com06_StrCut(s, 24, "L", False)
                        Dim strOthCd2 As String = ""
                        ' The check runs only when Yayoi is the accounting software and the value
                        ' is not empty. Otherwise the value is stored without a duplicate check.
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi And s <> "" Then
                            ' PO_Struct.CD holds whatever the code column has set so far. For this
                            ' check to use the row's own code, the column must come after the code
                            ' column. strOthCd2 receives the other supplier's code for the prompt.
                            intRtn = m_clsSirsk.FncCheckYayoiHjo(PO_Struct.CD, s, strOthCd2, PO_ErrMsg)
                            ' -100 means another supplier already uses this code. Yes keeps the
                            ' row; No ends the whole import with -100 and an empty message. The
                            ' dialog is modal and waits with the transaction open.
                            If intRtn = -100 Then
                                'Inport項目としている以上　同じ仕入先が入っている分には続行
                                If MessageBox.Show(CStr(PI_LineNo + 1) & "行目" & vbCrLf & _
                                        "弥生補助「" & s & "」は他の仕入先「" & strOthCd2 & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & _
                                        "続行する場合は「はい」をクリックしてください", _
                                    "マスタインポート", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    CheckDataLine = -100
                                    GoTo ExitPath
                                End If
                            ElseIf intRtn < 0 Then
                                GoTo ExitPath
                            End If
                        End If
                        PO_Struct.YAYOI_HJO = s


                    Case MyId.BUGYO_TORISK
                        ' Code-like columns reject full-width characters and half-width quotes
                        ' before the cut. For this column the cut keeps 13 bytes.
                        Dim errItemName As String
                        errItemName = "奉行取引先 (" & CStr(i + 1) & "列目) "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' バイト数カット
                        s = Com06_StrCut(s, 13, "L", False)
                        ' The value is stored before the duplicate check; a No answer ends the
                        ' import anyway.
                        PO_Struct.BUGYO_TORISK = s

                        Dim strOthCd2 As String = ""
                        ' The duplicate check runs only when Bugyo_i is the accounting software
                        ' and the value is not empty.
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i And s <> "" Then
                            intRtn = m_clsSirsk.FncCheckBugyoTorisk(PO_Struct.CD, s, strOthCd2, PO_ErrMsg)
                            If intRtn = -100 Then
                                'Inport項目としている以上　同じ仕入先が入っている分には続行
                                If MessageBox.Show(CStr(PI_LineNo + 1) & "行目" & vbCrLf & _
                                        "奉行取引先「" & s & "」は他の仕入先「" & strOthCd2 & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & _
                                        "続行する場合は「はい」をクリックしてください", _
                                    "マスタインポート", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    CheckDataLine = -100
                                    GoTo ExitPath
                                End If
                            ElseIf intRtn < 0 Then
                                GoTo ExitPath
                            End If
                        End If

                    Case MyId.DAIJIN_HJO

                        ' Checked the same way as the column above, but cut to 4 bytes. The value
                        ' is stored before the duplicate check.
                        Dim errItemName As String
                        errItemName = "大臣補助 (" & CStr(i + 1) & "列目) "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' バイト数カット
                        s = Com06_StrCut(s, 4, "L", False)
                        PO_Struct.DAIJIN_HJO = s

                        Dim strOthCd2 As String = ""
                        ' The duplicate check runs only when Daijin is the accounting software and
                        ' the value is not empty.
                        If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin And s <> "" Then
                            intRtn = m_clsSirsk.FncCheckDaijinHjo(PO_Struct.CD, s, strOthCd2, PO_ErrMsg)
                            If intRtn = -100 Then
                                'Inport項目としている以上　同じ仕入先が入っている分には続行
                                If MessageBox.Show(CStr(PI_LineNo + 1) & "行目" & vbCrLf & _
                                        "大臣補助「" & s & "」は他の仕入先「" & strOthCd2 & "」で既に使用されていますがよろしいですか？" & vbCrLf & vbCrLf & _
                                        "続行する場合は「はい」をクリックしてください", _
                                    "マスタインポート", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                                    PO_ErrMsg = ""
                                    CheckDataLine = -100
                                    GoTo ExitPath
                                End If
                            ElseIf intRtn < 0 Then
                                GoTo ExitPath
                            End If
                        End If


                    ' A blank cell stores an empty code. A non-empty code must be in m_lstToksk,
                    ' which GetOtherMaster loads only when this column is imported.
                    Case MyId.SOUSAI_TOKSK_CD

                        If s <> "" Then
                            Dim existRec As Boolean
                            existRec = False
                            For ii As Integer = 0 To m_lstToksk.Count - 1
                                If m_lstToksk(ii).CD.Trim = s Then
                                    existRec = True
                                    Exit For
                                End If
                            Next
                            If existRec = False Then
                                PO_ErrMsg = "相殺得意先コード (" & CStr(i + 1) & "列目) に未登録のコードが指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                        End If
                        PO_Struct.SOUSAI_TOKSK_CD = s

                    Case MyId.TKA_SYURUI

                        ' Only "0", "1" or "2" passes, compared as text.
                        If s <> "0" And s <> "1" And s <> "2" Then
                            PO_ErrMsg = "販売単価種類 (" & CStr(i + 1) & "列目) に " & 0 & "," & 1 & "," & 2 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.TKA_SYURUI = CInt(s)

                    Case MyId.TKA_KAKE_RATE

                        Dim errItemName As String
                        errItemName = "販売単価掛率 (" & CStr(i + 1) & "列目) "

                        If IsNumeric(s) = False Then
                            PO_ErrMsg = errItemName + "が数値ではありません" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' The range is 0 to 255 inclusive, checked after CInt has rounded any
                        ' decimals.
                        If CInt(s) < 0 Or CInt(s) > 255 Then
                            PO_ErrMsg = errItemName + "が範囲外です(指定可能範囲　0～255)" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        PO_Struct.TKA_KAKE_RATE = CInt(s)

                    Case MyId.CHU_PRN_FL

                        If s <> "0" And s <> "1" Then
                            PO_ErrMsg = "注文書種類 (" & CStr(i + 1) & "列目) に " & 0 & "," & 1 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.CHU_PRN_FL = CInt(s)

                    Case MyId.SIRSK_BNR_CD

                        Dim errItemName As String
                        errItemName = "仕入先分類コード (" & CStr(i + 1) & "列目)  "
                        ' An empty cell leaves the default or stored value unchanged. The payment
                        ' and account code columns differ: they store the empty value.
                        If s <> "" Then
                            '存在チェックが必要
                            Dim existRec As Boolean
                            existRec = False
                            For ii As Integer = 0 To m_lstSirskBnr.Count - 1
                                If m_lstSirskBnr(ii).CD.Trim = s Then
                                    existRec = True
                                    Exit For
                                End If
                            Next
                            If existRec = False Then
                                PO_ErrMsg = errItemName + "に未登録のコードが指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                            PO_Struct.SIRSK_BNR_CD = s

                        End If

                    Case MyId.SIRSK_KBN1

                        Dim errItemName As String
                        errItemName = "仕入先区分１ " + " (" & CStr(i + 1) & "列目)  "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        ' バイト数カット
                        s = Com06_StrCut(s, 1, "L", False)
                        PO_Struct.SIRSK_KBN1 = s

                    Case MyId.SIRSK_KBN2

                        Dim errItemName As String
                        errItemName = "仕入先区分２ " + " (" & CStr(i + 1) & "列目)  "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        ' バイト数カット
                        s = Com06_StrCut(s, 1, "L", False)
                        PO_Struct.SIRSK_KBN2 = s

                    Case MyId.SIRSK_KBN3

                        Dim errItemName As String
                        errItemName = "仕入先区分３ " + " (" & CStr(i + 1) & "列目)  "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        ' バイト数カット
                        s = Com06_StrCut(s, 1, "L", False)
                        PO_Struct.SIRSK_KBN3 = s

                    Case MyId.SIRSK_KBN4

                        Dim errItemName As String
                        errItemName = "仕入先区分４ " + " (" & CStr(i + 1) & "列目)  "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        ' バイト数カット
                        s = Com06_StrCut(s, 1, "L", False)
                        PO_Struct.SIRSK_KBN4 = s

                    Case MyId.SIRSK_KBN5

                        Dim errItemName As String
                        errItemName = "仕入先区分５ " + " (" & CStr(i + 1) & "列目)  "

                        If encSjis.GetByteCount(s) <> s.Length Then
                            PO_ErrMsg = errItemName + "に全角文字が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        If s.IndexOf("'") >= 0 Then
                            PO_ErrMsg = errItemName + "に半角の「'(ｼﾝｸﾞﾙｸｫｰﾃｰｼｮﾝ）」が入っています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        ' バイト数カット
                        s = Com06_StrCut(s, 1, "L", False)
                        PO_Struct.SIRSK_KBN5 = s


                    ' The three remark columns share one rule: quotes become full-width, and the
                    ' text is cut to 40 bytes.
                    Case MyId.BIKOU
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 40, "L", False)
                        PO_Struct.BIKOU = s

                    Case MyId.BIKOU2
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 40, "L", False)
                        PO_Struct.BIKOU2 = s

                    Case MyId.BIKOU3
                        ' バイト数カット
                        ' 半角シングルクォートを全角シングルクォートに置き換える（正規化処理）
                        s = s.Replace("'", "’")
                        s = Com06_StrCut(s, 40, "L", False)
                        PO_Struct.BIKOU3 = s

                    Case MyId.SIYO_KBN

                        If s <> CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) And s <> CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) And s <> CStr(FKDef.genmSiyoKbn.Siyousi) Then
                            PO_ErrMsg = "使用区分 (" & CStr(i + 1) & "列目) に " & CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) & "," & CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) & "," & CStr(FKDef.genmSiyoKbn.Siyousi) & " 以外の値が指定されています"
                            GoTo ExitPath
                        End If
                        PO_Struct.SIYO_KBN = CInt(s)

                    Case MyId.FB_FL

                        If s <> CStr(FKDef.genmFbFl.Sinai) And s <> CStr(FKDef.genmFbFl.Suru) Then
                            PO_ErrMsg = "FB作成区分 (" & CStr(i + 1) & "列目) に " & CStr(FKDef.genmFbFl.Sinai) & "," & CStr(FKDef.genmFbFl.Suru) & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.FB_FL = CInt(s)

                    Case MyId.FB_BANK_CD

                        If IsNumeric(s) = False Then
                            PO_ErrMsg = _
                            "FB取引銀行番号 (" & CStr(i + 1) & "列目) に数字以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' An empty cell already failed IsNumeric, so this column cannot be blank
                        ' once imported. Length is checked before padding.
                        If s.Length > 4 Then
                            PO_ErrMsg = _
                            "FB取引銀行番号 (" & CStr(i + 1) & "列目) が" & 4 & "文字を超えています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' Right-aligned with zeros to the fixed width: "5" becomes "0005" and
                        ' "123" becomes "0123".
                        s = s.PadLeft(4, "0"c)

                        PO_Struct.FB_BANK_CD = s

                    Case MyId.FB_BANK_NM

                        ' バイト数カット
                        s = Com06_StrCut(s, 30, "L", False)
                        PO_Struct.FB_BANK_NM = s

                    Case MyId.FB_BANK_KN

                        ' Com06_IsZenginString decides which characters are allowed. The check
                        ' runs before the cut to 15 bytes.
                        If Com06_IsZenginString(s) = False Then
                            PO_ErrMsg = _
                            "FB銀行カナ (" & CStr(i + 1) & "列目) に半角カナ以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' バイト数カット
                        s = Com06_StrCut(s, 15, "L", False)
                        PO_Struct.FB_BANK_KN = s

                    Case MyId.FB_SITEN_CD

                        If IsNumeric(s) = False Then
                            PO_ErrMsg = _
                            "FB銀行支店番号 (" & CStr(i + 1) & "列目) に数字以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' Length is checked on the text before padding. "1234" fails, while "12"
                        ' and "012" both store as "012".
                        If s.Length > 3 Then
                            PO_ErrMsg = _
                            "FB銀行支店番号 (" & CStr(i + 1) & "列目) が" & 3 & "文字を超えています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' Padded to three digits: "12" becomes "012".
                        s = s.PadLeft(3, "0"c)
                        PO_Struct.FB_SITEN_CD = s

                    Case MyId.FB_SITEN_NM

                        ' バイト数カット
                        s = Com06_StrCut(s, 30, "L", False)
                        PO_Struct.FB_SITEN_NM = s

                    Case MyId.FB_SITEN_KN

                        If Com06_IsZenginString(s) = False Then
                            PO_ErrMsg = _
                            "FB銀行支店カナ (" & CStr(i + 1) & "列目) に半角カナ以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' バイト数カット
                        s = Com06_StrCut(s, 15, "L", False)
                        PO_Struct.FB_SITEN_KN = s

                    Case MyId.FB_KOZA_NO

                        If IsNumeric(s) = False Then
                            PO_ErrMsg = _
                            "FB口座番号 (" & CStr(i + 1) & "列目) に数字以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' The limit is 7 characters on the text before padding, so "12345678"
                        ' fails.
                        If s.Length > 7 Then
                            PO_ErrMsg = _
                            "FB口座番号 (" & CStr(i + 1) & "列目) が" & 7 & "文字を超えています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' Padded to seven digits: "12345" becomes "0012345".
                        s = s.PadLeft(7, "0"c)
                        PO_Struct.FB_KOZA_NO = s

                    Case MyId.FB_KOZA_SYU

                        ' Only "1" or "2" passes. Unlike most flags here, 0 is not accepted.
                        If s <> "1" And s <> "2" Then
                            PO_ErrMsg = "FB口座種別 (" & CStr(i + 1) & "列目) に " & 1 & "," & 2 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.FB_KOZA_SYU = CInt(s)

                    Case MyId.FB_KOZA_KN

                        If Com06_IsZenginString(s) = False Then
                            PO_ErrMsg = _
                            "FB口座名義カナ (" & CStr(i + 1) & "列目) に半角カナ以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' バイト数カット
                        s = Com06_StrCut(s, 30, "L", False)
                        PO_Struct.FB_KOZA_KN = s

                    Case MyId.FB_TAKO_FL

                        If s <> "" Then

                            If s <> "0" And s <> "1" And s <> "2" Then
                                PO_ErrMsg = "自社口座との関係 (" & CStr(i + 1) & "列目) に " & 0 & "," & 1 & "," & 2 & " 以外の値が指定されています" + "     値 = " + s
                                GoTo ExitPath
                            End If
                        Else
                            ' A blank cell defaults to 2. Among the FB flag columns, only this one
                            ' accepts a blank cell.
                            s = "2"
                        End If
                        PO_Struct.FB_TAKO_FL = CInt(s)

                    Case MyId.FB_TESURYO_FL

                        ' Only "0" or "1" passes, and a blank cell is rejected.
                        If s <> "0" And s <> "1" Then
                            PO_ErrMsg = "FB手数料計算区分 (" & CStr(i + 1) & "列目) に " & 0 & "," & 1 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.FB_TESURYO_FL = CInt(s)

                    Case MyId.FB_TESURYO

                        Dim errItemName As String
                        errItemName = "FB手数料 (" & CStr(i + 1) & "列目) "

                        If IsNumeric(s) = False Then
                            PO_ErrMsg = errItemName + "が数値ではありません" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        ' CDec keeps decimals, so "12.5" is stored as 12.5. Both bounds are
                        ' inclusive.
                        If CDec(s) < 0 Or CDec(s) > 999999 Then
                            PO_ErrMsg = errItemName + "が範囲外です(指定可能範囲　0～999999)" + "     値 = " + s
                            GoTo ExitPath
                        End If

                        PO_Struct.FB_TESURYO = CDec(s)

                    Case MyId.FB_FURI_HOU_FL

                        ' Only "0" or "1" passes.
                        If s <> "0" And s <> "1" Then
                            PO_ErrMsg = "FB振込方法 (" & CStr(i + 1) & "列目) に " & 0 & "," & 1 & " 以外の値が指定されています" + "     値 = " + s
                            GoTo ExitPath
                        End If
                        PO_Struct.FB_FURI_HOU_FL = CInt(s)

                    Case Else
                        ' This is reached for an id in m_arrID that has no Case above, so every
                        ' row then fails.
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        GoTo ExitPath
                End Select

            Next

            ' A supplier that is its own payer is marked Oya, any other Ko. Both sides are trimmed
            ' before comparing.
            If PO_Struct.CD.Trim = PO_Struct.SIHSK_CD.Trim Then
                PO_Struct.OYA_FL = FKDef.genmOyaFl.Oya
            Else
                PO_Struct.OYA_FL = FKDef.genmOyaFl.Ko
            End If


            ' Updates keep the stored TRK_YMD; only new rows get a registration time.
            If m_existMyRec = True Then
                ' GetSvrTime is called once per stamp. On a new row, MNT_YMD and TRK_YMD come from
                ' two separate server reads.
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan

                ' Kousin reads KousinSiji to choose between FncUpdate and FncInsert.
                PO_Struct.KousinSiji = MstDef.defKousin.Upd
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan

                PO_Struct.KousinSiji = MstDef.defKousin.Add
            End If

            CheckDataLine = 0

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                                stack.GetMethod().Name
        End Try

ExitPath:

    End Function

    ''' <summary>
    ''' Writes one checked row. A KousinSiji of Add calls FncInsert, and any other value calls
    ''' FncUpdate. Both run inside the transaction that Import_Sirsk opened. It returns 0, or -255
    ''' with PO_ErrMsg set.
    ''' </summary>
    Private Function Kousin(ByRef PI_Struct As CLS_M42_Sirsk.gtypSirsk, _
                            ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNCTION_NAME As String = "MDL_F01_Sirsk.Kousin"

        Kousin = -255

        Try

            PO_ErrMsg = ""

            'マスタ登録処理
            If PI_Struct.KousinSiji = MstDef.defKousin.Add Then
                ' A negative return ends the write with the callee's message. Import_Sirsk then
                ' adds the supplier code and rolls back.
                If m_clsSirsk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then
                    GoTo ExitPath
                End If
                ' m_insCnt and m_updCnt are reset at the start of Import_Sirsk.
                m_insCnt += 1
            Else
                If m_clsSirsk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then
                    GoTo ExitPath
                End If
                m_updCnt += 1
            End If

            Kousin = 0

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                                stack.GetMethod().Name
        End Try

ExitPath:
    End Function

    ''' <summary>
    ''' Fills the column-picker ListView with one item per importable MyId. Text holds the label,
    ''' ToolTipText holds the input rules, and Tag holds the MyId value. Columns for other
    ''' accounting software, or for a disabled payment option, are left out. It returns 0 or -255.
    ''' </summary>
    Public Function SetListSirskItem(ByRef PO_ListView As System.Windows.Forms.ListView, ByRef PO_ErrMsg As String) As Integer
        Const THIS_FUNCTION_NAME As String = "MDL_F01_Sirsk.SetListItem"

        SetListSirskItem = -255

        Try
            PO_ErrMsg = ""

            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                GoTo ExitPath
            End If

            ' The list is cleared first, so calling the method again rebuilds it instead of adding
            ' duplicates.
            PO_ListView.Items.Clear()

            Dim lstItem As ListViewItem

            ' Loops over every MyId value below ListEnd and keeps the enum value in Tag.
            For i As Integer = 0 To MyId.ListEnd - 1
                ' A fresh item is made for each id. Items for skipped ids are simply dropped.
                lstItem = New ListViewItem
                Select Case i
                    Case MyId.SIRSK_CD
                        ' The supplier code is never offered as a list item here.
                        GoTo NextId
                    Case MyId.SIRSK_NM1
                        lstItem.Text = "仕入先名１"
                        ' The byte limits in these tooltips repeat the Com06_StrCut lengths in
                        ' CheckDataLine; change both together.
                        lstItem.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case MyId.SIRSK_NM2
                        lstItem.Text = "仕入先名２"
                        lstItem.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case MyId.KEISYO_NM
                        lstItem.Text = "敬称"
                        lstItem.ToolTipText = vbCrLf & 4 & " ﾊﾞｲﾄまで"
                    Case MyId.SIRSK_RM
                        lstItem.Text = "仕入先略名"
                        lstItem.ToolTipText = vbCrLf & 20 & " ﾊﾞｲﾄまで"
                    Case MyId.POST_NO
                        lstItem.Text = "郵便番号"
                        ' A new item's ToolTipText starts empty, so += here gives the same result
                        ' as the = used in the cases above.
                        lstItem.ToolTipText += vbCrLf & 8 & " ﾊﾞｲﾄまで"
                    Case MyId.ADR1
                        lstItem.Text = "住所１"
                        lstItem.ToolTipText += vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case MyId.ADR2
                        lstItem.Text = "住所２"
                        lstItem.ToolTipText += vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case MyId.TELNO
                        lstItem.Text = "電話番号   "
                        lstItem.ToolTipText += vbCrLf & 15 & " ﾊﾞｲﾄまで"
                    Case MyId.FAXNO
                        lstItem.Text = "ＦＡＸ番号"
                        lstItem.ToolTipText += vbCrLf & 15 & " ﾊﾞｲﾄまで"
                    Case MyId.MAIL
                        lstItem.Text = "メールアドレス"
                        lstItem.ToolTipText += vbCrLf & 50 & " ﾊﾞｲﾄまで"
                    Case MyId.URL
                        lstItem.Text = "URL"
                        lstItem.ToolTipText += vbCrLf & 50 & " ﾊﾞｲﾄまで"

                    Case MyId.SIRSK_KM
                        lstItem.Text = "仕入先カナ名"
                        lstItem.ToolTipText = vbCrLf & 100 & " ﾊﾞｲﾄまで"
                    Case MyId.GOTANTOU
                        lstItem.Text = "先方担当者"
                        lstItem.ToolTipText += vbCrLf & 20 & " ﾊﾞｲﾄまで"

                    Case MyId.EIG_TNT_CD
                        lstItem.Text = "営業担当コード"
                        lstItem.ToolTipText += vbCrLf + "担当者マスタに登録済みのコードを指定"
                    Case MyId.JIGYOU_CD
                        lstItem.Text = "事業所コード"
                        lstItem.ToolTipText += vbCrLf + "事業所マスタに登録済みのコードを指定"
                    Case MyId.SIHSK_CD
                        lstItem.Text = "支払先コード"
                        lstItem.ToolTipText += vbCrLf + "自仕入先コードまたは登録済みの支払先コードを指定"
                    Case MyId.SIME_TYPE
                        lstItem.Text = "締切形式"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf + CStr(FKDef.genmSimeType.Getu) & ":月締め　" & CStr(FKDef.genmSimeType.Tudo) & ":都度支払"
                    Case MyId.KAISYU_CD_TUDO
                        lstItem.Text = "決済方法都度支払用コード"
                        lstItem.ToolTipText += vbCrLf + "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.SIME_YMD1
                        lstItem.Text = "締日"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "月締めの場合1～27または99（末日）、都度の場合は0"
                    Case MyId.KAISYU_CD1
                        lstItem.Text = "決済方法コード"
                        lstItem.ToolTipText += vbCrLf + "回収・決済方法マスタに登録済みのコードを指定"
                    Case MyId.GENKAKE_FL
                        lstItem.Text = "現掛区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & CStr(FKDef.genmGenKakeFl.Kake) & ":掛仕入　" & CStr(FKDef.genmGenKakeFl.Genkin) & ":現金仕入"
                    Case MyId.TESUURYO_FL
                        lstItem.Text = "手数料負担区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf + CStr(FKDef.genmTesuuryoFl.Touhou) & ":当方　" & CStr(FKDef.genmTesuuryoFl.Sakihou) & ":先方"
                    Case MyId.TEGATA_SITE
                        lstItem.Text = "手形サイト"
                        lstItem.ToolTipText += vbCrLf & "数値を指定"
                        lstItem.ToolTipText += vbCrLf & "0～999"
                    Case MyId.SIRSK_SYUBETU
                        lstItem.Text = "仕入先種別"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & 0 & ":通常仕入先　" & 1 & ":自社"
                    Case MyId.KNG_HSU_FL
                        lstItem.Text = "金額端数区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf & CStr(FKDef.genmKngHsuFl.Kirisute) & ":切捨 " & CStr(FKDef.genmKngHsuFl.Kiriage) & ":切上 " & CStr(FKDef.genmKngHsuFl.Sisyagonyu) & ":四捨五入"
                    Case MyId.TAX_PROC_FL
                        lstItem.Text = "税処理区分"
                        lstItem.ToolTipText += vbCrLf & "数値を指定"
                        lstItem.ToolTipText += vbCrLf + CStr(FKDef.genmTaxProcFl.Seikyu) & ":支払時外税　" & CStr(FKDef.genmTaxProcFl.Denpyou) & ":伝票毎外税　" & CStr(FKDef.genmTaxProcFl.DenUti) & ":伝票毎内税　" & CStr(FKDef.genmTaxProcFl.MeisaiSoto) & ":伝票明細毎外税　" & CStr(FKDef.genmTaxProcFl.Keisan_Sinai) & ":税計算なし"
                    Case MyId.TAX_HSU_FL
                        lstItem.Text = "税端数区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf + CStr(FKDef.genmTaxHsuFl.Kirisute) & ":切捨 " & CStr(FKDef.genmTaxHsuFl.Kiriage) & ":切上 " & CStr(FKDef.genmTaxHsuFl.Sisyagonyu) & ":四捨五入"
                    Case MyId.KOZA_CD
                        lstItem.Text = "口座コード"
                        lstItem.ToolTipText += vbCrLf + "口座マスタに登録済みのコードを指定"
                    Case MyId.YAYOI_HJO
                        ' Accounting-software columns are listed only for the software in use.
                        ' CheckDataLine still accepts them if present, but runs the duplicate
                        ' check only for that software.
                        If gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Yayoi Then
                            GoTo NextId
                        End If
                        lstItem.Text = "弥生補助"
                        lstItem.ToolTipText = vbCrLf & 24 & " ﾊﾞｲﾄまで"
                        '2017/6/6 IT委員会Mtg決定事項
                        lstItem.ToolTipText += vbCrLf + "弥生補助はシフトJISで入力可能な文字しか設定できません。シフトJIS以外の文字が指定された場合は文字化けする可能性があります"
                    Case MyId.BUGYO_TORISK
                        If gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Bugyo_i Then
                            GoTo NextId
                        End If
                        lstItem.Text = "奉行取引先"
                        lstItem.ToolTipText = vbCrLf & "半角文字のみ"
                        lstItem.ToolTipText += vbCrLf & 13 & " ﾊﾞｲﾄまで"
                    Case MyId.DAIJIN_HJO
                        If gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Daijin Then
                            GoTo NextId
                        End If
                        lstItem.Text = "大臣補助"
                        lstItem.ToolTipText = vbCrLf & "半角文字のみ"
                        lstItem.ToolTipText += vbCrLf & 4 & " ﾊﾞｲﾄまで"

                    Case MyId.SOUSAI_TOKSK_CD
                        lstItem.Text = "相殺得意先コード"
                        lstItem.ToolTipText += vbCrLf + "得意先マスタに登録済みのコードを指定"
                    Case MyId.TKA_SYURUI
                        lstItem.Text = "単価種類"
                        lstItem.ToolTipText += vbCrLf + "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "0" & ":標準売上単価　" & 1 & ":標準仕入単価　" & 2 & _
                            ":標準原価単価　" & 3 & ":最終仕入単価"
                    Case MyId.TKA_KAKE_RATE
                        lstItem.Text = "単価掛率"
                        lstItem.ToolTipText += vbCrLf + "数値を指定"
                        lstItem.ToolTipText += vbCrLf + "0～255"
                    Case MyId.CHU_PRN_FL
                        lstItem.Text = "注文書種類"
                        lstItem.ToolTipText += vbCrLf + "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "0" & ":不要　" & 1 & ":標準"
                    Case MyId.SIRSK_BNR_CD
                        lstItem.Text = "仕入先分類コード"
                        lstItem.ToolTipText += vbCrLf + "仕入先分類マスタに登録済みのコードを指定"
                    ' SIRSK_KBN1 to SIRSK_KBN5 must stay adjacent in MyId. i - SIRSK_KBN1 + 1 then
                    ' gives 1 to 5.
                    Case MyId.SIRSK_KBN1 To MyId.SIRSK_KBN5
                        lstItem.Text = "仕入先区分" & CStr(i - MyId.SIRSK_KBN1 + 1)
                        lstItem.ToolTipText += vbCrLf & "半角1文字のみ"
                    Case MyId.BIKOU
                        lstItem.Text = "備考"
                        lstItem.ToolTipText += vbCrLf & 40 & " ﾊﾞｲﾄまで"
                    Case MyId.BIKOU2
                        lstItem.Text = "備考2"
                        lstItem.ToolTipText += vbCrLf & 40 & " ﾊﾞｲﾄまで"
                    Case MyId.BIKOU3
                        lstItem.Text = "備考3"
                        lstItem.ToolTipText += vbCrLf & 40 & " ﾊﾞｲﾄまで"
                    Case MyId.SIYO_KBN
                        lstItem.Text = "使用区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf + CStr(FKDef.genmSiyoKbn.Siyou_Siyousi) & ":使用しない　" & CStr(FKDef.genmSiyoKbn.Siyou_SiyouSaki) & ":使用する　" & CStr(FKDef.genmSiyoKbn.Siyousi) & ":仕入停止"
                    Case MyId.FB_FL
                        ' FB columns are listed only when the payment option is Ari. CheckDataLine
                        ' does not check the option.
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB作成区分"
                        lstItem.ToolTipText += vbCrLf & "数字を指定"
                        lstItem.ToolTipText += vbCrLf + CStr(FKDef.genmFbFl.Sinai) & ":作成しない　" & CStr(FKDef.genmFbFl.Suru) & ":作成する"
                    Case MyId.FB_BANK_CD
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB取引銀行番号"
                        lstItem.ToolTipText += vbCrLf + "数字のみ"
                        lstItem.ToolTipText += vbCrLf + "4" & " ﾊﾞｲﾄ"
                    Case MyId.FB_BANK_NM
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB銀行名"
                        lstItem.ToolTipText += vbCrLf & 30 & " ﾊﾞｲﾄまで"
                    Case MyId.FB_BANK_KN
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB銀行カナ"
                        lstItem.ToolTipText += vbCrLf + "半角ｶﾅのみ"
                        lstItem.ToolTipText += vbCrLf & 15 & " ﾊﾞｲﾄまで"
                    Case MyId.FB_SITEN_CD
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB銀行支店番号"
                        lstItem.ToolTipText += vbCrLf + "数字のみ"
                        lstItem.ToolTipText += vbCrLf + "3" & " ﾊﾞｲﾄ"
                    Case MyId.FB_SITEN_NM
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB銀行支店名"
                        lstItem.ToolTipText += vbCrLf & 30 & " ﾊﾞｲﾄまで"
                    Case MyId.FB_SITEN_KN
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB銀行支店カナ"
                        lstItem.ToolTipText += vbCrLf + "半角ｶﾅのみ"
                        lstItem.ToolTipText += vbCrLf & 15 & " ﾊﾞｲﾄまで"
                    Case MyId.FB_KOZA_NO
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB口座番号"
                        lstItem.ToolTipText += vbCrLf + "数字のみ"
                        lstItem.ToolTipText += vbCrLf + "7" & " ﾊﾞｲﾄ"
                    Case MyId.FB_KOZA_SYU
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB口座種別"
                        lstItem.ToolTipText += vbCrLf + "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "1" & ":当座  " & 2 & ":普通"
                    Case MyId.FB_KOZA_KN
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB口座名義カナ"
                        lstItem.ToolTipText += vbCrLf + "半角ｶﾅのみ"
                        lstItem.ToolTipText += vbCrLf & 30 & " ﾊﾞｲﾄまで"
                    Case MyId.FB_TAKO_FL
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "自社口座との関係"
                        lstItem.ToolTipText += vbCrLf + "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "0" & ":同行同店、" & 1 & ":同行他店、" & 2 & ":他行"
                        lstItem.ToolTipText += vbCrLf + "支払手数料の算出に利用されます。"
                    Case MyId.FB_TESURYO_FL
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB手数料計算区分"
                        lstItem.ToolTipText += vbCrLf + "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "0" & ":自動、" & 1 & ":固定"
                        lstItem.ToolTipText += vbCrLf + "手数料負担が「" & 1 & ":先方」の場合のみ設定できます。"
                        lstItem.ToolTipText += vbCrLf + "「" & 0 & ":当方」の場合にFB手数料計算区分を設定しても無効です（自動になります）"

                    Case MyId.FB_TESURYO
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB手数料"
                        lstItem.ToolTipText += vbCrLf & "数値を指定"
                        lstItem.ToolTipText += vbCrLf + "0～999999"
                        lstItem.ToolTipText += vbCrLf + "FB手数料計算区分が「" & 1 & ":固定」の場合のみ設定できます。"
                        lstItem.ToolTipText += vbCrLf + "「" & 0 & ":自動」の場合にFB手数料を指定しても無効です（0になります）"

                    Case MyId.FB_FURI_HOU_FL
                        If gunyMIHARAI_OPTION <> FKDef.genmMiharaiOption.Ari Then
                            GoTo NextId
                        End If
                        lstItem.Text = "FB振込方法"
                        lstItem.ToolTipText += vbCrLf + "数字を指定"
                        lstItem.ToolTipText += vbCrLf + "0" & ":電信、" & 1 & ":文書"
                End Select

                lstItem.Tag = i

                ' A case that leaves the text empty adds nothing.
                If lstItem.Text.Trim <> "" Then PO_ListView.Items.Add(lstItem)
' Skipped ids jump here, past the Tag assignment and the Add.
NextId:
            Next

            SetListSirskItem = 0

        Catch ex As Exception
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stack.GetMethod().Name
        End Try

ExitPath:
    End Function

    ''' <summary>
    ''' Wraps one checked row so that ArrayList.Sort can order rows by OYA_FL through IComparable
    ''' before Import_Sirsk writes them.
    ''' </summary>
    Public Class Product_Sk
        Implements IComparable

        Private _gtypSirsk As New CLS_M42_Sirsk.gtypSirsk

        ReadOnly Property gtypSirsk() As CLS_M42_Sirsk.gtypSirsk
            Get
                Return _gtypSirsk
            End Get
        End Property

        ''' <summary>
        ''' Stores the row as it was after both checks. Import_Sirsk reads it back through the
        ''' gtypSirsk property when it writes the row.
        ''' </summary>
        Public Sub New(ByVal product_Sk As CLS_M42_Sirsk.gtypSirsk)
            _gtypSirsk = product_Sk
        End Sub

        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Nothing counts as smaller than any row.
            If obj Is Nothing Then
                Return 1
            End If
            ' A list that mixes types makes Sort throw.
            If Not Me.GetType() Is obj.GetType() Then
                Throw New ArgumentException("別の型とは比較できません。", "obj")
            End If
            ' Other minus this gives descending order. Example: this = 0 and other = 1 returns 1,
            ' so this row sorts after the one with 1.
            Return DirectCast(obj, Product_Sk)._gtypSirsk.OYA_FL - Me._gtypSirsk.OYA_FL
        End Function
    End Class
End Module
