' Imports per-customer, per-item unit prices from a tab- or comma-separated text file and inserts
' or updates one master row per data line. Import_TokskTnk checks the execute permission and reads
' the file. It calls GetMasterList_NeedAlways to load the customer and item code lists, then runs
' CheckDataLine and Kousin on each line inside one transaction. CheckDataLine validates each
' column against the item id that m_arrID assigns to its position, locks and reads any existing
' row, and sets m_existMyRec, which Kousin reads to choose insert or update. SetListTokskTnkItem
' fills a ListView with the selectable price columns. Each function returns 0 on success and a
' non-zero value with PO_ErrMsg on failure.
Option Explicit On

Imports System.IO
Imports System.Text
Imports LornefenFKCommon
Imports LornefenFKCommon.DBCls

Module MDL_F01_TokskTnk
	''' <summary>
	''' Program id passed to FK01_GetKengen to look up the current user's permission for this
	''' import.
	''' </summary>
	Private Const C_PG_ID As String = "M54"

	''' <summary>
	''' Data-access objects created by GetMasterList_NeedAlways on gcnnMain, so they take part in
	''' the transaction that Import_TokskTnk opens afterwards.
	''' </summary>
	Private m_clsTokskTnk As CLS_M54_TokskTnk = Nothing
	Private m_clsToksk As CLS_M32_Toksk = Nothing
	Private m_clsHin As CLS_M52_Hin = Nothing

    ''' <summary>
    ''' Customer and item rows used by CheckDataLine to reject codes that are not registered.
    ''' </summary>
    Private m_lstToksk As New List(Of CLS_M32_Toksk.gtypToksk)
    Private m_lstHin As New List(Of CLS_M52_Hin.gtypHin)

    Private m_zeiritA2 As Integer

    ''' <summary>
    ''' Per-row flag written by CheckDataLine and read by Kousin for the same line: True means the
    ''' row already exists and is updated, False means it is inserted.
    ''' </summary>
    Private m_existMyRec As Boolean
    ''' <summary>
    ''' Set to True by Import_TokskTnk when any selected column is the plain sales price.
    ''' </summary>
    Private m_existIdNuki As Boolean

    ''' <summary>
    ''' Item ids compared with the entries of m_arrID; they number 0 to 6 in declaration order.
    ''' </summary>
    Private Enum MyId As Integer
        TOKSK_CD
        HIN_CD
        URI_TNK_NUKI
        URI_TNK_NUKI_RENT
        URI_TNK_NUKI_HI
        URI_TNK_NUKI_TUKI
        URI_TNK_NUKI_KIHON
        ''' <summary>
        ''' Count sentinel (7) used as the loop bound in SetListTokskTnkItem, not a real column.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' Returns 0 only when every line from PI_IdLineNo to the end was validated and written and the
    ''' transaction committed; on any error or cancel, the rows already written in this run are
    ''' rolled back.
    ''' </summary>
    Public Function Import_TokskTnk( _
        ByVal PI_FilePath As String _
        , ByVal PI_IdLineNo As Integer _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        Dim intRet As Integer = -255
        Dim blnInTrns As Boolean = False

        Try

            PO_ErrMsg = ""
            ' Reset here so the insert and update counts reflect only this import run.
            m_insCnt = 0
            m_updCnt = 0

            '権限チェック
            Dim intKengen As Integer
            ' A negative result from the permission lookup leaves PO_ErrMsg as set by that call.
            If FK01_GetKengen(C_PG_ID, gstrInpMan, intKengen, PO_ErrMsg) < 0 Then Exit Try
            If FK01_Kengen_CanExecute(intKengen) <> True Then
                PO_ErrMsg = "得意先別商品単価登録の更新権限がありません"
                Exit Try
            End If

            'パラメータチェック
            If PI_FilePath = "" Then
                PO_ErrMsg = "得意先別商品単価マスタインポートのファイルパスが指定されていません"
                Exit Try
            End If

            ' 処理バー実行
            m_frmSyori.SetBarValue(1, 0, 0)

            'インポートファイル読込
            Dim strLines() As String
            ' Code page 932 (Shift_JIS) when the setting is 0, otherwise UTF-8 (65001);
            ' ReadAllLines splits on line breaks and drops them.
            If m_txtCharactorCode = 0 Then
                strLines = File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(932))
            Else
                strLines = File.ReadAllLines(PI_FilePath, Encoding.GetEncoding(65001))
            End If

            'データをリストに追加
            m_frmSyori.CountUp(0)
            ' Lets the progress form process the Cancel button before the master lists are read.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'DBマスタから読み込み
            If GetMasterList_NeedAlways(PO_ErrMsg) <> 0 Then Exit Try

            '販売単価に抜きを選択してるか
            m_existIdNuki = False
            ' Scans the selected column ids for the plain sales price.
            For i As Integer = 0 To m_arrID.Count - 1
                If m_arrID(i) = MyId.URI_TNK_NUKI Then m_existIdNuki = True
            Next

            ' Progress is re-initialised with the total line count, including any skipped header
            ' lines, before the row loop.
            m_frmSyori.SetBarValue(strLines.Length, 0, 0)

            '排他制御開始
            If gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Tells the Finally block a transaction is open and must be rolled back on failure.
            blnInTrns = True

            ' PI_IdLineNo is a zero-based index, so lines before it (e.g. a header when it is 1)
            ' are skipped.
            For intLineNo As Integer = PI_IdLineNo To strLines.Length - 1

                Dim typTokskTnk As New CLS_M54_TokskTnk.gtypTokskTnk

                ' The same new structure is filled by CheckDataLine and then written by Kousin;
                ' the two calls must stay in this order because Kousin relies on m_existMyRec from
                ' this line's check.
                If CheckDataLine(strLines(intLineNo), typTokskTnk, PO_ErrMsg) <> 0 Then
                    ' Converts to a one-based line number for the user, e.g. index 4 is reported
                    ' as "5行目".
                    PO_ErrMsg = CStr(intLineNo + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                ' A failed insert or update stops the whole import rather than skipping the line.
                If Kousin(typTokskTnk, PO_ErrMsg) <> 0 Then
                    PO_ErrMsg = CStr(intLineNo + 1) & "行目" & vbCrLf & PO_ErrMsg
                    Exit Try
                End If

                ' 処理バー実行
                m_frmSyori.CountUp(3)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            ' Reached only after every line succeeded, so the file is applied all-or-nothing.
            gcnnMain.Commit()
            blnInTrns = False

            intRet = 0

        Catch ex As Exception
            ' Frame 0 of a trace created here is this method, so the message names the module and
            ' method that caught the error, not where it was thrown.
            Dim objST As StackTrace = New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objST.GetFrame(0).GetMethod.Name
        Finally
            ' Rolls back on any non-zero result, covering validation errors, cancel and exceptions
            ' alike.
            If intRet <> 0 And blnInTrns = True Then
                gcnnMain.RollBack()
                blnInTrns = False
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Creates the three data-access objects and fills the customer and item lists, checking for
    ''' cancel after each step; returns 0 only if all three steps complete.
    ''' </summary>
    Private Function GetMasterList_NeedAlways(ByRef PO_ErrMsg As String) As Integer

        Dim intRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' 処理バー実行
            m_frmSyori.SetBarValue(3, 0, 0)

            ' Created before the lists are loaded because CheckDataLine uses it to lock and read
            ' existing price rows.
            m_clsTokskTnk = New CLS_M54_TokskTnk(gcnnMain)

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            ' A negative result means the read failed and PO_ErrMsg holds its message.
            If m_clsToksk.GetToksk(m_lstToksk, PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            m_clsHin = New CLS_M52_Hin(gcnnMain)
            If m_clsHin.GetHin(m_lstHin, PO_ErrMsg) < 0 Then Exit Try

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            intRet = 0

        Catch ex As Exception
            Dim objST As StackTrace = New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objST.GetFrame(0).GetMethod.Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Parses one line into PO_Struct, mapping column i to item id m_arrID(i); extra columns beyond
    ''' m_arrID.Count are ignored.
    ''' </summary>
    Private Function CheckDataLine( _
        ByVal PI_Line As String _
        , ByRef PO_Struct As CLS_M54_TokskTnk.gtypTokskTnk _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        Dim intRet As Integer = -255

        Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")

        Try

            PO_ErrMsg = ""
            ' Clears PO_Struct so fields for columns not selected start from their initial values.
            PO_Struct.Initialize()

            'タブで分割
            Dim arrCols() As String = Nothing
            ' Tab when the separator setting is 0, otherwise comma; splitting ignores quotes,
            ' which are stripped from each field afterwards.
            If m_txtSeparator = 0 Then
                arrCols = PI_Line.Split(vbTab)
            Else
                arrCols = PI_Line.Split(",")
            End If

            '項目数が足りないときはエラー
            If arrCols.Length < m_arrID.Count Then
                ' Fewer fields than selected ids is an error, e.g. three ids with a two-field
                ' line.
                PO_ErrMsg = "ファイルの項目数が足りません"
                Exit Try
            End If

            Dim strItemName As String
            Dim value As String

            'id毎にチェック・文字列をデータに
            For i As Integer = 0 To m_arrID.Count - 1

                'Trimする
                arrCols(i) = arrCols(i).Trim

                '前後のダブルクオーテーションを取り除く
                value = arrCols(i).Trim
                ' Removes at most one leading and one trailing double quote, e.g. "A01" in quotes
                ' becomes A01; a lone quote becomes empty.
                If value <> "" Then
                    If value.Substring(0, 1) = """" Then value = value.Substring(1)
                    If value <> "" AndAlso value.Substring(value.Length - 1, 1) = """" Then value = value.Substring(0, value.Length - 1)
                End If

                Dim blnExist As Boolean

                ' An empty value is rejected for code columns only; price columns fail the numeric
                ' check instead.
                Select Case m_arrID(i)

                    Case MyId.TOKSK_CD
                        strItemName = "得意先コード  (" & CStr(i + 1) & "列目)  "
                        If value = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            Exit Try
                        End If
                        blnExist = False
                        ' Linear scan with an exact, case-sensitive match on the trimmed master
                        ' code.
                        For j As Integer = 0 To m_lstToksk.Count - 1
                            If m_lstToksk(j).CD.Trim = value Then
                                blnExist = True
                                Exit For
                            End If
                        Next
                        If blnExist = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & value
                            Exit Try
                        End If
                        PO_Struct.TOKSK_CD = value

                    Case MyId.HIN_CD
                        strItemName = "商品コード  (" & CStr(i + 1) & "列目)  "
                        If value = "" Then
                            PO_ErrMsg = strItemName & "が指定されていません"
                            Exit Try
                        End If
                        blnExist = False
                        For j As Integer = 0 To m_lstHin.Count - 1
                            If m_lstHin(j).CD.Trim = value Then
                                blnExist = True
                                Exit For
                            End If
                        Next
                        If blnExist = False Then
                            PO_ErrMsg = strItemName & "に未登録のコードが指定されています     値 = " & value
                            Exit Try
                        End If
                        PO_Struct.HIN_CD = value

                        '既存データあるか
                        m_existMyRec = False
                        ' Uses PO_Struct.TOKSK_CD, so the customer-code column must come before
                        ' the item-code column in m_arrID. The row lock is held until
                        ' Import_TokskTnk commits or rolls back.
                        intRet = m_clsTokskTnk.FncLockMyRec(PO_Struct, PO_ErrMsg, -1)
                        ' 0 means a row exists and it is read into PO_Struct; -150 is treated as
                        ' no existing row; any other value aborts with that result.
                        If intRet = 0 Then
                            m_existMyRec = True
                            intRet = m_clsTokskTnk.GetOneTokskTnk(PO_Struct.TOKSK_CD, PO_Struct.HIN_CD, PO_Struct, PO_ErrMsg)
                            If intRet < 0 Then Exit Try
                        ElseIf intRet = -150 Then
                            m_existMyRec = False
                        Else
                            Exit Try
                        End If
                        ' Restored so that a later Exit Try in this method still returns a failure
                        ' value.
                        intRet = -255


                    ' Any price column that follows the item code is written over what
                    ' GetOneTokskTnk left in PO_Struct; price columns not selected are not set by
                    ' this method.
                    Case MyId.URI_TNK_NUKI_RENT, MyId.URI_TNK_NUKI_HI, MyId.URI_TNK_NUKI_TUKI, MyId.URI_TNK_NUKI_KIHON, MyId.URI_TNK_NUKI
                        Select Case m_arrID(i)
                            Case MyId.URI_TNK_NUKI_RENT
                                strItemName = "一括単価 (" & CStr(i + 1) & "列目) "
                            Case MyId.URI_TNK_NUKI_HI
                                strItemName = "日単価 (" & CStr(i + 1) & "列目) "
                            Case MyId.URI_TNK_NUKI_TUKI
                                strItemName = "月単価 (" & CStr(i + 1) & "列目) "
                            Case MyId.URI_TNK_NUKI_KIHON
                                strItemName = "基本料単価 (" & CStr(i + 1) & "列目) "
                            Case Else
                                strItemName = "販売単価 (" & CStr(i + 1) & "列目) "
                        End Select

                        If IsNumeric(value) = False Then
                            PO_ErrMsg = strItemName & "が数値ではありません     値 = " & value
                            Exit Try
                        End If

                        ' Inclusive range 0 to 999999999, so "0" and "12.5" pass while "-1" and
                        ' "1000000000" fail.
                        If CDec(value) < 0 Or CDec(value) > 999999999 Then
                            PO_ErrMsg = strItemName & "が範囲外です(指定可能範囲　0～" & 999999999 & ")     値 = " & value
                            Exit Try
                        End If

                        Select Case m_arrID(i)
                            Case MyId.URI_TNK_NUKI_RENT
                                PO_Struct.URI_TNK_NUKI_RENT = CDec(value)
                            Case MyId.URI_TNK_NUKI_HI
                                PO_Struct.URI_TNK_NUKI_HI = CDec(value)
                            Case MyId.URI_TNK_NUKI_TUKI
                                PO_Struct.URI_TNK_NUKI_TUKI = CDec(value)
                            Case MyId.URI_TNK_NUKI_KIHON
                                PO_Struct.URI_TNK_NUKI_KIHON = CDec(value)
                            Case Else
                                PO_Struct.URI_TNK_NUKI = CDec(value)
                        End Select

                    ' An id in m_arrID outside the known items fails the line.
                    Case Else
                        PO_ErrMsg = "指定された項目IDが見つかりません"
                        Exit Try

                End Select


            Next

            ' MNT_YMD and INPMAN are always refreshed; TRK_YMD is set only for new rows, so an
            ' update keeps the stored value.
            If m_existMyRec = True Then
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            Else
                PO_Struct.MNT_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.TRK_YMD = gcnnMain.GetSvrTime(False)
                PO_Struct.INPMAN = gstrInpMan
            End If

            intRet = 0

        Catch ex As Exception
            Dim objST As StackTrace = New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objST.GetFrame(0).GetMethod.Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Writes the structure prepared by CheckDataLine, using m_existMyRec from that same call, and
    ''' counts the result.
    ''' </summary>
    Private Function Kousin( _
        ByRef PI_Struct As CLS_M54_TokskTnk.gtypTokskTnk _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        Dim intRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' The counters are incremented only after the write call returns a non-negative
            ' result.
            If m_existMyRec = False Then
                If m_clsTokskTnk.FncInsert(PI_Struct, False, PO_ErrMsg) < 0 Then Exit Try
                m_insCnt += 1
            Else
                If m_clsTokskTnk.FncUpdate(PI_Struct, False, PO_ErrMsg) < 0 Then Exit Try
                m_updCnt += 1
            End If

            intRet = 0

        Catch ex As Exception
            Dim objST As StackTrace = New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objST.GetFrame(0).GetMethod.Name
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Rebuilds the ListView with one item per price column, its Tag holding the MyId value.
    ''' </summary>
    Public Function SetListTokskTnkItem( _
        ByRef PO_ListView As System.Windows.Forms.ListView _
        , ByRef PO_ErrMsg As String _
        ) As Integer

        Dim intRet As Integer = -255

        Try

            PO_ErrMsg = ""

            ' Checked before use because a Nothing list would throw on Items.Clear.
            If PO_ListView Is Nothing Then
                PO_ErrMsg = "システムエラーです。インポート項目の設定先がNothingです"
                Exit Try
            End If

            PO_ListView.Items.Clear()

            Dim item As System.Windows.Forms.ListViewItem

            ' Visits ids 0 to 6; the customer and item codes are skipped and never added.
            For intNo As Integer = 0 To MyId.ListEnd - 1

                item = New System.Windows.Forms.ListViewItem

                Select Case intNo

                    Case MyId.TOKSK_CD
                        Continue For
                    Case MyId.HIN_CD
                        Continue For

                    Case MyId.URI_TNK_NUKI_RENT, MyId.URI_TNK_NUKI_HI, MyId.URI_TNK_NUKI_TUKI, MyId.URI_TNK_NUKI_KIHON, MyId.URI_TNK_NUKI
                        Select Case intNo
                            Case MyId.URI_TNK_NUKI_RENT
                                item.Text = "一括単価"
                            Case MyId.URI_TNK_NUKI_HI
                                item.Text = "日単価"
                            Case MyId.URI_TNK_NUKI_TUKI
                                item.Text = "月単価"
                            Case MyId.URI_TNK_NUKI_KIHON
                                item.Text = "基本料単価"
                            Case Else
                                item.Text = "販売単価"
                        End Select
                        ' ToolTipText starts empty, so the hint begins with a line break, then
                        ' states the numeric range that CheckDataLine enforces.
                        item.ToolTipText &= vbCrLf & "数値を指定"
                        item.ToolTipText &= vbCrLf & "0～" & "999999999"

                End Select

                ' Tag stores the enum value as an Integer so it can be compared with MyId values.
                item.Tag = intNo
                PO_ListView.Items.Add(item)

            Next

            intRet = 0

        Catch ex As Exception
            Dim objST As StackTrace = New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objST.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objST.GetFrame(0).GetMethod.Name
        End Try

        Return intRet

    End Function

End Module
