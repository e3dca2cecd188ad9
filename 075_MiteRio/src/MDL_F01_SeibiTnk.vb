' Imports a tab- or comma-separated file into the maintenance unit-price master inside one
' database transaction. Import_SeibiTnk checks the update permission and reads every line. It then
' has GetMasterList_NeedAlways create the helper objects and load the reference lists, and passes
' each data line to CheckDataLine, which validates the selected columns against those lists and
' locks or detects the existing record. Consecutive lines with the same classification code are
' collected and handed to Kousin as one write. Module fields carry the lists, helpers and the last
' lock result between these methods, and SetListSeibiTnkItem supplies the selectable import items.
Option Explicit On

Imports System.IO

Module MDL_F01_SeibiTnk

    ''' <summary>
    ''' Program ID used for the permission check, distinct from the F01 ID of the host program.
    ''' </summary>
    Private Const C_PG_ID As String = "M71"        '整備単価マスタのFKxxxx

    ''' <summary>
    ''' Written by CheckDataLine from the lock result of the line it just parsed; Import_SeibiTnk
    ''' reads it to count the flushed group as an insert or an update.
    ''' </summary>
    Private m_existMyRec As Boolean         '更新レコードが存在するか？

    Private m_clsSeibiTnk As CLS_M71_SeibiTnk = Nothing
    Private m_clsSeibiBnr As CLS_M72_SeibiBnr = Nothing
    Private m_clsSirsk As CLS_M42_Sirsk = Nothing
    Private m_clsHin As CLS_M52_Hin = Nothing

    ''' <summary>
    ''' Values are the item IDs stored in m_arrID, so each member picks a branch in CheckDataLine;
    ''' ListEnd bounds the loop in SetListSeibiTnkItem.
    ''' </summary>
    Private Enum MyId
        SEIBI_BNR_CD        '整備分類コード
        HIN_CD          '商品コード
        SEIBI_NM            '整備名
        TANKA       '単価
        GENTANKA        '原単価
        SIRSK_CD        '仕入先コード
        ListEnd
    End Enum


    ''' <summary>
    ''' Filled once per import by GetMasterList_NeedAlways so that CheckDataLine can check codes in
    ''' memory for every line.
    ''' </summary>
    Private m_lstSeibiBnr As New List(Of MstDef.gtypBnr)            '整備分類マスタ一覧
    Private m_lstSirsk As New List(Of CLS_M42_Sirsk.gtypSirsk)             '仕入先コード一覧
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)                                         '商品マスタ一覧

    '--------------------------------------------------------------------
    'インポート処理（整備単価マスタ）
    '戻り値 [ 0]正常
    '　　　 [＜0]例外エラー
    '注　意：
    ' 二重起動抑止は呼び出し元で行っている事（当関数は二重起動対応は行っていない）
    '--------------------------------------------------------------------
    Public Function Import_SeibiTnk(PI_FilePath As String, PI_IdLineNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Starting at C_ERROR means every Exit Try reports failure, which also triggers the
        ' rollback in Finally.
        Dim intRtn As Integer = C_ERROR

        Dim intKengen As Integer                    '権限
        Dim blnTrans As Boolean = False                             'ﾄﾗﾝｻﾞｸｼｮﾝ

        Dim blnMyExistRec As Boolean


        Try

            PO_ErrMsg = ""
            ' Counters are per classification-code group written, not per file line.
            m_insCnt = 0
            m_updCnt = 0
            '*************************************************************************
            '権限取得
            '*************************************************************************
            '再度権限取得し権限を判定する
            If FK01_GetKengen(C_PG_ID, gstrInpMan, intKengen, PO_ErrMsg) < 0 Then
                Exit Try
            End If
            If Not FK01_Kengen_CanExecute(intKengen) Then
                '更新権限がない場合
                PO_ErrMsg = "整備単価登録の更新権限がありません"
                Exit Try
            End If


            If PI_FilePath = "" Then
                PO_ErrMsg = "整備単価マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If


            '----------------------------------------------------------------------------
            '   プログレスに表示するファイル件数のカウントアップ
            '----------------------------------------------------------------------------
            m_frmSyori.SetBarValue(1, 0, 0)

            '----------------------------------------------------------------------------
            '   取り込み元のファイルの件数やデータを取得する
            '----------------------------------------------------------------------------
            Dim ReadFile() As String
            ' ReadAllLines loads the whole file, header lines included, so its length is larger
            ' than the number of data lines.
            If m_txtCharactorCode = 0 Then
                '文字コードがShift JIS
                ReadFile = File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(932))
            Else
                '文字コードがUTF-8
                ReadFile = File.ReadAllLines(PI_FilePath, System.Text.Encoding.GetEncoding(65001))
            End If

            'File読み込み件数とデータの保持
            m_frmSyori.CountUp(0)

            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read.
            Application.DoEvents()

            '中止ボタン押下時の動作
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            '追加更新判断は、先に判定するように変更
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            m_frmSyori.SetBarValue(ReadFile.Length, 0, 0)

            '***************************************
            'フォーマットファイルのチェック・処理・マスタ更新を開始
            '***************************************
            'トランザクション開始
            If gcnnMain.BeginTrans() <> C_OK Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True


            ' Collects consecutive data lines that share one SEIBI_BNR_CD; they are written
            ' together by one Kousin call.
            Dim t_list As New List(Of CLS_M71_SeibiTnk.gtypSeibiTnk)

            '項目ラインの次行から読み取る
            For y = PI_IdLineNo To ReadFile.Length - 1

                '更新の場合は以下変数名指定
                blnMyExistRec = m_existMyRec

                ' blnMyExistRec was copied before CheckDataLine runs for this line, so it still
                ' holds the lock result of the previous line, which is the last line of the group
                ' flushed below.
                Dim ImportData As New CLS_M71_SeibiTnk.gtypSeibiTnk
                If CheckDataLine(ReadFile(y), ImportData, PO_ErrMsg) <> C_OK Then
                    PO_ErrMsg = CInt(y + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If


                ' Grouping relies on adjacency: for codes A, A, B the two A lines are collected, B
                ' flushes them and starts a new list, and B is flushed after the loop; for A, B, A
                ' each A becomes its own group and its own FncUpdate call.
                If y > PI_IdLineNo Then
                    '2行目以降
                    If t_list.Count = 0 OrElse _
                        ImportData.SEIBI_BNR_CD = t_list.Item(t_list.Count - 1).SEIBI_BNR_CD Then

                        'まだ、前キーブレイクしていない
                        t_list.Add(ImportData)
                    Else
                        '別のキーが来たら、ブレイクの更新処理
                        If Kousin(t_list, PO_ErrMsg) <> C_OK Then
                            ' The error is tagged with the group's code because the failing write
                            ' covers several lines.
                            PO_ErrMsg = "整備分類コード：" & t_list.Item(0).SEIBI_BNR_CD & vbCrLf & PO_ErrMsg
                            Exit Try
                        End If

                        ' One count per flushed group, chosen by whether a record existed for its
                        ' code.
                        If blnMyExistRec = False Then
                            m_insCnt = m_insCnt + 1
                        Else
                            '既存レコード更新時の更新件数カウントアップ
                            m_updCnt = m_updCnt + 1
                        End If

                        'リストを新しくして、次キー用に、Addする
                        t_list = New List(Of CLS_M71_SeibiTnk.gtypSeibiTnk)
                        ' The line that caused the break becomes the first member of the next
                        ' group.
                        t_list.Add(ImportData)
                    End If
                Else
                    '1行目
                    t_list.Add(ImportData)
                End If

                'プログレス表示更新
                m_frmSyori.CountUp(3)

                '中止ボタンのクリック判定・中止処理
                Application.DoEvents()
                ' Cancelling leaves intRtn at C_ERROR, so every group already written in this
                ' transaction is rolled back.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next y

            ' The last group is never flushed inside the loop because no later code breaks it.
            If t_list.Count <> 0 Then
                '最終項目まで行ったので、蓄積してある場合
                If Kousin(t_list, PO_ErrMsg) <> C_OK Then
                    PO_ErrMsg = "整備分類コード：" & t_list.Item(0).SEIBI_BNR_CD & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                '最終キーの既存レコード有無
                blnMyExistRec = m_existMyRec

                ' After the loop m_existMyRec holds the result for the final line, which belongs
                ' to this last group.
                If blnMyExistRec = False Then
                    m_insCnt = m_insCnt + 1
                Else
                    '既存レコード更新時の更新件数カウントアップ
                    m_updCnt = m_updCnt + 1
                End If
            End If


            ' blnTrans is cleared after Commit so Finally does not roll back a committed
            ' transaction.
            gcnnMain.Commit()
            blnTrans = False


            '処理終了
            intRtn = C_OK

        Catch objException As Exception

            ' Frame 0 is this method, so the message names this module and method rather than
            ' where the exception started.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = _
                objException.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name

        Finally
            'トランザクション中にエラーになった場合はロールバック
            If intRtn <> C_OK And blnTrans = True Then
                ' A rollback is needed only when the import failed while a transaction was open.
                gcnnMain.RollBack()
                blnTrans = False
            End If

        End Try

        Return intRtn

    End Function

    '--------------------------------------------------------------------
    '毎回必ず　他テーブル取得
    '戻り値 [ C_OK]正常
    '       [C_ERROR]異常
    'strErrMsg: エラーメッセージ
    '--------------------------------------------------------------------
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer
        ' Creates the helpers and loads three reference lists in sequence, checking for cancel
        ' after each; a failed load or a cancel returns C_ERROR with PO_ErrMsg set by the failing
        ' step.
        Dim intRtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""


            m_frmSyori.SetBarValue(2, 0, 0)

            '***************************************
            '整備単価マスタに関する初期処理
            m_clsSeibiTnk = New CLS_M71_SeibiTnk(gcnnMain)

            ' Advances the progress bar sized to 2 above once per completed step.
            m_frmSyori.CountUp(1)

            Application.DoEvents()

            '中止ボタン押下時の動作
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '***************************************
            '整備分類マスタに関する初期処理

            'オブジェクトの生成･･･生成の種類により他マスタ（FKｗｗｗｗのＭxｙｙのクラス）呼出時に、引数を指定する。
            m_clsSeibiBnr = New CLS_M72_SeibiBnr(gcnnMain)

            '事前に一覧を取得しておく
            If m_clsSeibiBnr.GetSeibiBnr(m_lstSeibiBnr, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(1)

            Application.DoEvents()

            '中止ボタン押下時の動作
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '***************************************

            '***************************************
            '仕入先マスタに関する初期処理

            'オブジェクトの生成･･･生成の種類により他マスタ（FKｗｗｗｗのＭxｙｙのクラス）呼出時に、引数を指定する。
            m_clsSirsk = New CLS_M42_Sirsk(gcnnMain)

            '事前に一覧を取得しておく
            If m_clsSirsk.GetSirsk(m_lstSirsk, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(1)

            Application.DoEvents()

            '中止ボタン押下時の動作
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '***************************************

            '***************************************
            '商品マスタに関する初期処理

            'オブジェクトの生成･･･生成の種類により他マスタ（FKｗｗｗｗのＭxｙｙのクラス）呼出時に、引数を指定する。
            m_clsHin = New CLS_M52_Hin(gcnnMain)

            '事前に一覧を取得しておく
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(1)

            Application.DoEvents()

            '中止ボタン押下時の動作
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            '***************************************


            '処理終了
            intRtn = C_OK

        Catch objException As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = _
                objException.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name

        End Try

        Return intRtn

    End Function

    '********************************************************************************
    'フォーマットファイル内のデータ項目をチェックし、構造体にセット（additemは追加する結果をセット）
    '引数　 PI_Line As String　　　:フォーマットファイルの１行分
    '       PO_Struct As gtypSeibiTnk :追加するデータをセットする構造体
    '       PO_ErrMsg As String     :エラーメッセージ格納先
    '返り値 C_OK...正常　それ以外...エラー有り
    '********************************************************************************
    Private Function CheckDataLine(ByVal PI_Line As String, ByRef PO_Struct As CLS_M71_SeibiTnk.gtypSeibiTnk, _
                       ByRef PO_ErrMsg As String) As Integer

        Dim intLockRtn As Integer
        '期待する戻り値としては0がなり自動的に設定されているため、0以外は初期値( = C_ERROR = -255 )としておいたほうが無難
        Dim intRtn As Integer = C_ERROR
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        Dim ImportLine() As String

        Dim strErr As String            'ﾒｯｾｰｼﾞ内容
        Dim blnBunki As Boolean         '分岐変数
        Dim blnList As Boolean          'リストに存在するデータかを判別

        Try
            PO_ErrMsg = ""


            'エイリアスメンバ用
            PO_Struct.Initialize()

            ' The same separator applies to every line, so quoted values that contain the
            ' separator are split apart.
            If m_txtSeparator = 0 Then
                'タブ区切り
                ImportLine = PI_Line.Split(vbTab)
            Else
                'カンマ区切り
                ImportLine = PI_Line.Split(",")
            End If

            ' Only the first m_arrID.Count columns are read: extra trailing columns are ignored,
            ' while too few columns fail the whole import.
            If ImportLine.Length < m_arrID.Count Then
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If


            strErr = ""
            'インポート項目のIDを見ながら、ループ
            For id = 0 To m_arrID.Count - 1
                'ファイルの項目の先頭、または、末尾に付加された" " をトリムする
                ImportLine(id) = ImportLine(id).Trim()

                'フリーフォームファイルのフォーマットにより、"で囲まれているはずなので、取り除く
                Dim s As String = ImportLine(id).Trim()
                ' At most one quote is removed from each end: "ABC" becomes ABC, and a lone "
                ' becomes empty, which the AndAlso guard keeps from reaching Substring.
                If s <> "" Then
                    If s.Substring(0, 1) = """" Then
                        '頭文字がダブルコーテーションなら、頭文字をカット
                        s = s.Substring(1)
                    End If
                    If s <> "" AndAlso s.Substring(s.Length - 1, 1) = """" Then
                        '末尾がダブルコーテーションなら、末尾をカット
                        s = s.Substring(0, s.Length - 1)
                    End If
                End If

                ' m_arrID(id) gives the item ID for column id, so column order comes from the
                ' import settings rather than from MyId order.
                Select Case m_arrID.Item(id)
                    Case MyId.SEIBI_BNR_CD

                        strErr = "整備分類コード  (" & CStr(id + 1) & "列目)  "
                        '必須チェック NULLエラー
                        If s = "" Then
                            PO_ErrMsg = strErr & "が指定されていません"
                            Exit Try
                        End If
                        blnList = False
                        ' Only the master code is trimmed; the file value s must match it exactly,
                        ' including case.
                        For lst = 0 To m_lstSeibiBnr.Count - 1
                            If m_lstSeibiBnr.Item(lst).CD.Trim() = s Then
                                blnList = True
                                Exit For
                            End If
                        Next lst

                        If blnList = False Then
                            PO_ErrMsg = strErr & "に未登録のコードが指定されています     値 = " & s
                            Exit Try
                        End If
                        PO_Struct.SEIBI_BNR_CD = s
                        '既存レコードの存在チェック
                        m_existMyRec = False
                        '既存レコードの存在チェック
                        intLockRtn = m_clsSeibiTnk.FncLockMyRec(PO_Struct.SEIBI_BNR_CD, PO_ErrMsg)
                        ' C_OK is taken as an existing record (update), -150 as no record
                        ' (insert), and any other result aborts with the message FncLockMyRec set;
                        ' the call runs inside the import transaction.
                        If intLockRtn = C_OK Then
                            '自画面更新を試みるキーのレコードが存在する場合
                            'Update
                            m_existMyRec = True
                        ElseIf intLockRtn = -150 Then
                            '自画面更新を試みるキーのレコードが存在しない場合
                            m_existMyRec = False
                        Else
                            'エラー
                            Exit Try
                        End If

                    Case MyId.HIN_CD

                        strErr = "商品コード  (" & CStr(id + 1) & "列目)  "
                        '必須チェック NULLエラー
                        If s = "" Then
                            PO_ErrMsg = strErr & "が指定されていません"
                            Exit Try
                        End If

                        blnList = False
                        For lst = 0 To m_lstHin.Count - 1
                            If m_lstHin.Item(lst).CD.Trim() = s Then
                                ' The first product with a matching code decides: it must be
                                ' neither stock-managed nor flagged as overhead.
                                If m_lstHin.Item(lst).ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                                    '指定が在庫管理要の商品コードが指定された場合
                                    PO_ErrMsg = strErr & "に在庫管理要の商品コードが指定されています     値 = " & s
                                    Exit Try
                                End If
                                If m_lstHin.Item(lst).SYOKEIHI_FL = 1 Then
                                    '指定が諸経費の商品コードが指定された場合
                                    PO_ErrMsg = strErr & "に諸経費の商品コードが指定されています     値 = " & s
                                    Exit Try
                                End If
                                blnList = True
                                Exit For
                            End If
                        Next lst

                        If blnList = False Then
                            PO_ErrMsg = strErr & "に未登録のコードが指定されています     値 = " & s
                            Exit Try
                        End If
                        PO_Struct.HIN_CD = s

                    Case MyId.SEIBI_NM
                        strErr = "整備名 (" & CStr(id + 1) & "列目) "
                        '必須チェック NULLエラー
                        If s = "" Then
                            ' An empty name is rejected only when this column is selected for
                            ' import.
                            PO_ErrMsg = "インポート項目に指定する場合、" & strErr & "は必ず値を指定してください"
                            Exit Try
                        End If
                        'シングルコーテーションを全角に変換
                        s = s.Replace("'", "’")
                        '文字列を切り捨て処理
                        s = Com06.Com06_StrCut(s, 40, "L", False)

                        PO_Struct.SEIBI_NM = s
                    Case MyId.TANKA

                        strErr = "単価 (" & CStr(id + 1) & "列目) "
                        ' IsNumeric rejects an empty value, so a selected price column is
                        ' required; the range test then rejects, for example, -1 and 999999999.5
                        ' but accepts 0 and 999999999.
                        If IsNumeric(s) = False Then
                            PO_ErrMsg = strErr & "が数値ではありません     値 = " & s
                            Exit Try
                        End If
                        If CDec(s) < 0 Or CDec(s) > 999999999 Then
                            PO_ErrMsg = strErr & "が範囲外です(指定可能範囲　0～" & 999999999 & ")     値 = " & s
                            Exit Try
                        End If
                        PO_Struct.TANKA = CDec(s)

                    Case MyId.GENTANKA

                        strErr = "原単価 (" & CStr(id + 1) & "列目) "
                        If IsNumeric(s) = False Then
                            PO_ErrMsg = strErr & "が数値ではありません     値 = " & s
                            Exit Try
                        End If
                        ' Same rules as TANKA.
                        If CDec(s) < 0 Or CDec(s) > 999999999 Then
                            PO_ErrMsg = strErr & "が範囲外です(指定可能範囲　0～" & 999999999 & ")     値 = " & s
                            Exit Try
                        End If
                        PO_Struct.GENTANKA = CDec(s)

                    Case MyId.SIRSK_CD
                        strErr = "仕入先コード (" & CStr(id + 1) & "列目 ) "
                        ' The supplier code is optional: an empty value leaves the field as
                        ' Initialize set it, and a non-empty one must exist in the supplier list.
                        If s <> "" Then
                            blnBunki = False
                            For lst = 0 To m_lstSirsk.Count - 1
                                If m_lstSirsk.Item(lst).CD.Trim() = s Then
                                    blnBunki = True
                                    Exit For
                                End If
                            Next lst

                            If blnBunki = False Then
                                PO_ErrMsg = "仕入先コード (" & CStr(id + 1) & "列目 ) に未登録のコードが指定されています     値 = " & s
                                Exit Try
                            End If
                            PO_Struct.SIRSK_CD = s
                        End If

                    ' Reached by any ID in m_arrID that has no branch here, failing the line.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        Exit Try

                End Select
            Next id

            'MNT_YMD　TRK_YMD 設定
            '-----------------------------------------------------
            If m_existMyRec = True Then
                'Update
                '-----------------------------------------------------
                'MNT_YMD　更新日時を設定
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)

                ' On update only MNT_YMD and INPMAN are set, so TRK_YMD stays as Initialize left
                ' it; on insert TRK_YMD is also taken from server time.
                PO_Struct.INPMAN = gstrInpMan
                '-----------------------------------------------------
            Else
                'INSERT
                '-----------------------------------------------------

                'MNT_YMD　更新日時を設定
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                'TRK_YMD　登録日時を設定
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)

                PO_Struct.INPMAN = gstrInpMan
            End If

            intRtn = C_OK

        Catch objException As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = _
                objException.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name

        End Try


        '戻り値　値設定
        Return intRtn

    End Function

    ''' <summary>
    ''' Writes one group under the code of its first element; the list must not be empty, because
    ''' Item(0) is read.
    ''' </summary>
    Private Function Kousin(ByRef PI_List As List(Of CLS_M71_SeibiTnk.gtypSeibiTnk), ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = C_ERROR


        Try
            PO_ErrMsg = ""

            ' Any negative result from FncUpdate fails the group, with its message passed back
            ' through PO_ErrMsg.
            If m_clsSeibiTnk.FncUpdate(PI_List.Item(0).SEIBI_BNR_CD, PI_List, False, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '処理終了
            intRtn = C_OK

        Catch objException As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = _
                objException.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name

        End Try

        Return intRtn
    End Function

    '--------------------------------------------------------------------
    'インポート項目の選択の際に選択可能な項目をセット
    '戻り値 [ 0]正常
    '       [＜0]異常
    'PO_ListView()　　：インポート項目の選択項目をセットする先のリストビュー
    'strErrMsg: エラーメッセージ
    '--------------------------------------------------------------------
    Public Function SetListSeibiTnkItem(ByRef PO_ListView As ListView, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""


            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            PO_ListView.Items.Clear()

            ' Loops over every MyId below ListEnd, but SEIBI_BNR_CD, HIN_CD and SEIBI_NM are
            ' skipped, so only TANKA, GENTANKA and SIRSK_CD become list items.
            For id = 0 To MyId.ListEnd - 1
                Dim lvItem As New ListViewItem
                Select Case id
                    Case MyId.SEIBI_BNR_CD
                        Continue For

                    Case MyId.HIN_CD
                        Continue For

                    Case MyId.SEIBI_NM
                        Continue For

                    Case MyId.TANKA

                        lvItem.Text = "単価"
                        ' The tooltip starts empty, so the appended text begins with a line break.
                        lvItem.ToolTipText &= vbCrLf & "数値を指定"
                        lvItem.ToolTipText &= vbCrLf & "0～" & "999999999"

                    Case MyId.GENTANKA

                        lvItem.Text = "原単価"
                        lvItem.ToolTipText &= vbCrLf & "数値を指定"
                        lvItem.ToolTipText &= vbCrLf & "0～" & "999999999"

                    Case MyId.SIRSK_CD
                        lvItem.Text = "仕入先コード"
                        lvItem.ToolTipText &= vbCrLf & "仕入先マスタに登録済みのコードを指定"

                    Case Else

                End Select
                ' Tag holds the MyId value, which is the kind of ID CheckDataLine dispatches on.
                lvItem.Tag = id
                PO_ListView.Items.Add(lvItem)
            Next id

            '処理終了
            intRtn = C_OK

        Catch objException As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = _
                objException.Message & vbCrLf & vbCrLf & _
                sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                sf.GetMethod().Name

        End Try

        Return intRtn

    End Function

End Module
