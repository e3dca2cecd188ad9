' Checks the rows of the spread grid on the auxiliary classification form before they are saved,
' with one function per master kind, and each returns 0 when nothing fails and -255 otherwise. In
' the functions that check rows, a blank registration cell (m_trkCol) marks a new row. Unless it
' is marked deleted, a new row needs a code and a name. The code must not already be in the master
' table, as reported by that kind's lookup object, and must not repeat an earlier new row's code.
' An existing row needs only a name, and only when it is not deleted and its change cell holds 1.
' All functions share the grid, the column indexes and m_kengenAdd, and each stops at the first
' failure, opens the failing cell through ShowEditor and shows one message box.
Option Strict On
Option Explicit On
Imports FarPoint.Win.Spread

'******************************************************************************
'処理名  ：補助分類登録
'*******************************************************************************
Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    'スプレッドのタイトル列位置（０ベース）

    '******************************************************************************
    'name      :FncErrCheckSeibiBnr()
    'function  :整備分類データチェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckSeibiBnr() As Integer

        ' Holds the one message to show. A failed rule fills it, the lookup call fills it on a
        ' negative result, or the Catch block fills it. It is shown only from Finally.
        Dim strMsg As String = ""
        Dim iRet As Integer
        Dim i As Integer
        ' curRow and curCol stay -1 unless a rule fails on a cell. Finally moves to a cell only
        ' when both are set, so lookup and exception messages are shown without moving the cell.
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        ' Receives the record the lookup finds; only the lookup's return code is used here.
        Dim typSeibiBnrRow As New MstDef.gtypBnr
        ' Set for every row whose name must be checked, both new rows and changed existing rows.
        Dim blnAdd As Boolean
        Dim blnUpd As Boolean

        ' Codes of new rows accepted so far, in row order, so a later new row that repeats one is
        ' caught. Codes of existing rows are not added, since the table lookup catches those.
        ' IndexOf compares strings exactly, so "a1" and "A1" count as different codes.
        Dim arColCD As New List(Of String)

        ' Stays -255 unless the loop finishes; any Exit Try or exception skips the assignment to
        ' 0.
        Dim rtn As Integer = -255

        ' Every row but the blank new row at the bottom (there only while the user may add) is
        ' checked. The first failing row stops the whole check, so one call shows at most one
        ' message.
        Try

            'データチェック
            '   リスト分繰り返し
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                'フラグクリア
                blnAdd = False
                blnUpd = False

                ' Blank registration text marks a row not yet in the table; any text there means
                ' the row came from the table.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '   追加データチェック

                    '削除データはチェックしない
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        ' A new row that is also marked deleted is skipped entirely: no code
                        ' check, no name check, and its code is not recorded. CBool of an empty
                        ' (Nothing) cell value gives False, so an unset box counts as not deleted.
                        Continue For
                    End If
                    blnAdd = True

                    '   コードチェック
                    If _sheet.Cells(i, m_cdCol).Text = "" Then
                        'コードが未入力の場合
                        strMsg = "整備分類ｺｰﾄﾞを入力して下さい。"
                        curRow = i
                        curCol = m_cdCol
                        ' Exit Try jumps to Finally with rtn still -255, which ends the whole
                        ' check at this row.
                        Exit Try
                    Else
                        '   整備分類ｺｰﾄﾞが存在するかチェック
                        iRet = m_clsSeibiBnr.GetOneSeibiBnr(_sheet.Cells(i, m_cdCol).Text, typSeibiBnrRow, strMsg)
                        ' A negative result means the lookup failed and left its own text in
                        ' strMsg; no cell is opened for it. A result of 0 means the code is
                        ' already in the table, so inserting it would clash. A positive result
                        ' lets the row go on to the duplicate check.
                        If iRet < 0 Then
                            Exit Try
                        ElseIf iRet = 0 Then
                            'キーが存在している場合
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                   & vbCrLf _
                                   & "画面に同じｺｰﾄﾞの整備分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                   & "一度、画面を閉じてから再度開いてください。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        'キーがすでに入力されていないか
                        If arColCD.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                            ' Example: new rows 2 and 4 both hold code A1, and neither is in the
                            ' table. Row 2 passes and records A1. Row 4 then stops here with this
                            ' message, and its code cell is opened.
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        ' Recorded only after both code checks pass, so the list holds just the
                        ' codes that would be inserted.
                        arColCD.Add(_sheet.Cells(i, m_cdCol).Text)

                    End If

                Else
                    '更新データチェック
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False AndAlso
                        CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                        '変更があったデータは名称チェックを行う
                        blnAdd = True
                    End If

                End If

                ' For an existing row, blnAdd was set only when the row is not deleted and its
                ' change cell is 1, so unchanged or deleted existing rows skip the name check.
                ' CInt of an empty (Nothing) change cell gives 0.
                If blnAdd = True Or blnUpd = True Then
                    '   名称チェック

                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        '名称が未入力の場合
                        strMsg = "整備分類名を入力して下さい。"
                        ' The failing cell here is the name cell, not the code cell, so the editor
                        ' opens where the text is missing.
                        curRow = i
                        curCol = m_nmCol
                        Exit Try
                    End If

                End If

            Next

            ' Reached only when every checked row passed.
            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function, so the message ends with this class
            ' and method name after the exception text. curRow stays -1, so the second message box
            ' below shows it.
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            ' On a cell failure, the form is enabled and spdMaster is made the active control
            ' before ShowEditor gets the failing row and column, and only then does the message
            ' box appear.
            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Clearing strMsg keeps the block below from showing the same message a second
                    ' time.
                    strMsg = ""
                End If
            End If

            ' Shows messages that have no cell to open: lookup failures and caught exceptions.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' The caller gets 0 when nothing failed, and -255 after a failing row, a failed lookup or
        ' an exception.
        Return rtn

    End Function
    '******************************************************************************
    'name      :FncErrCheckHaihen()
    'function  :配達返却区分チェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckHaihen() As Integer

        Dim strMsg As String = ""
        Dim iRet As Integer
        Dim i As Integer
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        Dim typHaihenRow As New MstDef.gtypBnr
        Dim blnAdd As Boolean
        Dim blnUpd As Boolean

        ' A new list on each call, so repeated codes are looked for only among the rows of this
        ' one run.
        Dim arColCD As New List(Of String)

        Dim rtn As Integer = -255

        ' This loop runs to RowCount - 1, since these kinds get no blank new row at the bottom.
        ' Otherwise the rules match FncErrCheckSeibiBnr, apart from the flag passed to the
        ' lookup.
        Try

            'データチェック
            '   リスト分繰り返し
            For i = 0 To _sheet.RowCount - 1

                'フラグクリア
                blnAdd = False
                blnUpd = False

                ' As in FncErrCheckSeibiBnr, a blank registration cell marks a new row; filled
                ' rows are handled by the Else branch.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '   追加データチェック

                    '削除データはチェックしない
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        ' Deleted new rows are skipped before the code lookup, so they never cause
                        ' a lookup or a duplicate message.
                        Continue For
                    End If
                    blnAdd = True

                    '   コードチェック
                    If _sheet.Cells(i, m_cdCol).Text = "" Then
                        'コードが未入力の場合
                        strMsg = "配達返却区分ｺｰﾄﾞを入力して下さい。"
                        curRow = i
                        curCol = m_cdCol
                        Exit Try
                    Else
                        '   配達返却区分ｺｰﾄﾞが存在するかチェック
                        iRet = m_clsHaihen.GetOneHaihen(_sheet.Cells(i, m_cdCol).Text,
                                                        CType(If(m_curTaisyo = enmTaisyo.Haitatu, 0, 1), FKDef.genmHaihenFl), typHaihenRow, strMsg)
                        ' The lookup is passed 0 when m_curTaisyo is enmTaisyo.Haitatu and 1
                        ' otherwise, cast to FKDef.genmHaihenFl. Which value is used depends on
                        ' the kind selected on the form when this runs. The return codes are read
                        ' as in FncErrCheckSeibiBnr.
                        If iRet < 0 Then
                            Exit Try
                        ElseIf iRet = 0 Then
                            'キーが存在している場合
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                   & vbCrLf _
                                   & "画面に同じｺｰﾄﾞの配達返却区分が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                   & "一度、画面を閉じてから再度開いてください。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        'キーがすでに入力されていないか
                        If arColCD.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        ' Recorded only after the table lookup and the duplicate check both pass.
                        arColCD.Add(_sheet.Cells(i, m_cdCol).Text)

                    End If

                Else
                    '更新データチェック
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False AndAlso
                        CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                        '変更があったデータは名称チェックを行う
                        blnAdd = True
                    End If

                End If

                ' A changed, undeleted existing row reaches this name check through blnAdd just as
                ' a new row does.
                If blnAdd = True Or blnUpd = True Then
                    '   名称チェック

                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        '名称が未入力の場合
                        strMsg = "配達返却区分名を入力して下さい。"
                        curRow = i
                        curCol = m_nmCol
                        Exit Try
                    End If

                End If

            Next

            ' Reached only after every row up to RowCount - 1 has passed.
            rtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text is followed by this class and method name, taken from frame 0.
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            ' Opens the failing cell and shows its message here, then clears strMsg so the message
            ' is not shown twice.
            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 only when the loop finished; -255 for any stop.
        Return rtn

    End Function
    '******************************************************************************
    'name      :FncErrCheckMitTekiyo()
    'function  :見積摘要データチェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckMitTekiyo() As Integer

        Dim strMsg As String = ""
        Dim iRet As Integer
        Dim i As Integer
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        Dim typMitTekiRow As New MstDef.gtypBnr
        Dim blnAdd As Boolean
        Dim blnUpd As Boolean

        Dim arColCD As New List(Of String)

        Dim rtn As Integer = -255

        ' The rules are the same as in FncErrCheckSeibiBnr, checked against the estimate remark
        ' table, with every row but the blank new row.
        Try

            ' Checks whichever sheet is active in spdMaster at call time, not _sheet.
            Dim sht As SheetView = spdMaster.ActiveSheet

            'データチェック
            '   リスト分繰り返し
            For i = 0 To sht.RowCount - If(m_kengenAdd, 2, 1)

                'フラグクリア
                blnAdd = False
                blnUpd = False

                ' Example: with m_kengenAdd True and 6 rows, the loop checks rows 0 to 4 and
                ' leaves out row 5; with it False, rows 0 to 5 are checked.
                If sht.Cells(i, m_trkCol).Text = "" Then
                    '   追加データチェック

                    '削除データはチェックしない
                    If CBool(sht.Cells(i, m_delCol).Value) = True Then
                        Continue For
                    End If
                    blnAdd = True

                    '   コードチェック
                    If sht.Cells(i, m_cdCol).Text = "" Then
                        'コードが未入力の場合
                        strMsg = "見積摘要ｺｰﾄﾞを入力して下さい。"
                        curRow = i
                        curCol = m_cdCol
                        Exit Try
                    Else
                        '   見積摘要ｺｰﾄﾞが存在するかチェック
                        iRet = m_clsMiTeki.GetOneMitTeki(sht.Cells(i, m_cdCol).Text, typMitTekiRow, strMsg)
                        ' The lookup goes through m_clsMiTeki. A negative result stops with the
                        ' lookup's own message, and 0 means the code is already registered.
                        If iRet < 0 Then
                            Exit Try
                        ElseIf iRet = 0 Then
                            'キーが存在している場合
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                   & vbCrLf _
                                   & "画面に同じｺｰﾄﾞの見積摘要が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                   & "一度、画面を閉じてから再度開いてください。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        'キーがすでに入力されていないか
                        If arColCD.IndexOf(sht.Cells(i, m_cdCol).Text) <> -1 Then
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        ' Only codes that passed both checks are recorded for comparison with
                        ' later new rows.
                        arColCD.Add(sht.Cells(i, m_cdCol).Text)

                    End If

                Else
                    '更新データチェック
                    If CBool(sht.Cells(i, m_delCol).Value) = False AndAlso
                        CInt(sht.Cells(i, m_chgCol).Value) = 1 Then
                        '変更があったデータは名称チェックを行う
                        blnAdd = True
                    End If

                End If

                ' New rows that reach this point and changed existing rows both need a name.
                If blnAdd = True Or blnUpd = True Then
                    '   名称チェック

                    If sht.Cells(i, m_nmCol).Text = "" Then
                        '名称が未入力の場合
                        strMsg = "見積摘要名を入力して下さい。"
                        curRow = i
                        curCol = m_nmCol
                        Exit Try
                    End If

                End If

            Next

            ' Set only when no row stopped the loop.
            rtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            ' Records the exception text with this class and method name; no cell is opened for
            ' it.
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            ' A failing cell is opened through ShowEditor before its message is shown, and strMsg
            ' is then cleared so the block below stays silent.
            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Returns 0 only when every checked row passed; otherwise -255.
        Return rtn

    End Function
    '******************************************************************************
    'name      :FncErrCheckSeiqMeiBnr()
    'function  :請求明細分類データチェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckSeiqMeiBnr() As Integer

        Dim strMsg As String = ""
        Dim i As Integer
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        Dim rtn As Integer = -255

        Try

            ' Reads from the sheet active in spdMaster at call time.
            Dim sht As SheetView = spdMaster.ActiveSheet

            'データチェック
            '   リスト分繰り返し
            For i = 0 To sht.RowCount - 1

                If CInt(sht.Cells(i, m_chgCol).Value) = 1 Then
                    'コードのチェックはなし

                End If

            Next

            ' Reached unless reading a cell threw.
            rtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text plus this class and method name become the message.
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            ' Shows the exception text from the Catch block; no cell is opened for it.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 unless reading a cell threw, in which case -255.
        Return rtn

    End Function
    '******************************************************************************
    'name      :FncErrCheckTekiyou()
    'function  :摘要データチェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckTekiyou() As Integer

        Dim strMsg As String = ""
        Dim iRet As Integer
        Dim i As Integer
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        Dim typTekiyou As New MstDef.gtypBnr
        Dim blnAdd As Boolean
        Dim blnUpd As Boolean

        Dim arColCD As New List(Of String)

        Dim rtn As Integer = -255

        ' The rules are the same as in FncErrCheckSeibiBnr, checked against the remark table on
        ' the active sheet, with every row but the blank new row.
        Try

            ' Checks whichever sheet is active in spdMaster when called.
            Dim sht As SheetView = spdMaster.ActiveSheet

            'データチェック
            '   リスト分繰り返し
            For i = 0 To sht.RowCount - If(m_kengenAdd, 2, 1)

                'フラグクリア
                blnAdd = False
                blnUpd = False

                ' A blank registration cell marks a new row, which gets the code checks.
                If sht.Cells(i, m_trkCol).Text = "" Then
                    '   追加データチェック

                    '削除データはチェックしない
                    If CBool(sht.Cells(i, m_delCol).Value) = True Then
                        ' Deleted new rows are skipped before any lookup or duplicate check.
                        Continue For
                    End If
                    blnAdd = True

                    '   コードチェック
                    If sht.Cells(i, m_cdCol).Text = "" Then
                        'コードが未入力の場合
                        strMsg = "摘要ｺｰﾄﾞを入力して下さい。"
                        curRow = i
                        curCol = m_cdCol
                        Exit Try
                    Else
                        '   コードが存在するかチェック
                        iRet = m_clsTekiyou.GetOneTekiyou(sht.Cells(i, m_cdCol).Text, typTekiyou, strMsg)
                        ' Uses the lookup result from m_clsTekiyou: a negative value stops with
                        ' its own message, and 0 means the code is already registered.
                        If iRet < 0 Then
                            Exit Try
                        ElseIf iRet = 0 Then
                            'キーが存在している場合
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                   & vbCrLf _
                                   & "画面に同じｺｰﾄﾞの摘要が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                   & "一度、画面を閉じてから再度開いてください。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        'キーがすでに入力されていないか
                        If arColCD.IndexOf(sht.Cells(i, m_cdCol).Text) <> -1 Then
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        ' Recorded after both code checks pass, for comparison with later new
                        ' rows.
                        arColCD.Add(sht.Cells(i, m_cdCol).Text)

                    End If

                Else
                    '更新データチェック
                    If CBool(sht.Cells(i, m_delCol).Value) = False AndAlso
                        CInt(sht.Cells(i, m_chgCol).Value) = 1 Then
                        '変更があったデータは名称チェックを行う
                        blnAdd = True
                    End If

                End If

                ' Applies the name rule to new rows and to changed, undeleted existing rows.
                If blnAdd = True Or blnUpd = True Then
                    '   名称チェック

                    If sht.Cells(i, m_nmCol).Text = "" Then
                        '名称が未入力の場合
                        strMsg = "摘要名を入力して下さい。"
                        curRow = i
                        curCol = m_nmCol
                        Exit Try
                    End If

                End If

            Next

            ' Only reached with no failing row.
            rtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            ' Shows lookup failures and exception text, for which no cell is opened.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 when every checked row passed, -255 otherwise.
        Return rtn

    End Function

    '******************************************************************************
    'name      :FncErrCheckTani()
    'function  :単位データチェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckTani() As Integer

        Dim strMsg As String = ""
        Dim iRet As Integer
        Dim i As Integer
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        Dim typTaniRow As New MstDef.gtypBnr
        Dim blnAdd As Boolean
        Dim blnUpd As Boolean

        Dim arColCD As New List(Of String)

        Dim rtn As Integer = -255

        ' The rules are the same as in FncErrCheckSeibiBnr, checked against the unit table on
        ' _sheet, with every row but the blank new row.
        Try

            'データチェック
            '   リスト分繰り返し
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                'フラグクリア
                blnAdd = False
                blnUpd = False

                ' A blank registration cell on _sheet marks a new unit row.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '   追加データチェック

                    '削除データはチェックしない
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        Continue For
                    End If
                    blnAdd = True

                    '   コードチェック
                    If _sheet.Cells(i, m_cdCol).Text = "" Then
                        'コードが未入力の場合
                        strMsg = "単位ｺｰﾄﾞを入力して下さい。"
                        curRow = i
                        curCol = m_cdCol
                        Exit Try
                    Else
                        '   コードが存在するかチェック
                        iRet = m_clsTani.GetOneTani(_sheet.Cells(i, m_cdCol).Text, typTaniRow, strMsg)
                        ' A negative result from m_clsTani stops with the lookup's message, and 0
                        ' means the code is already in the table.
                        If iRet < 0 Then
                            Exit Try
                        ElseIf iRet = 0 Then
                            'キーが存在している場合
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                   & vbCrLf _
                                   & "画面に同じｺｰﾄﾞの単位が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                   & "一度、画面を閉じてから再度開いてください。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        'キーがすでに入力されていないか
                        If arColCD.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        ' Kept so a later new row with the same code is stopped at that later row.
                        arColCD.Add(_sheet.Cells(i, m_cdCol).Text)

                    End If

                Else
                    '更新データチェック
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False AndAlso
                        CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                        '変更があったデータは名称チェックを行う
                        blnAdd = True
                    End If

                End If

                ' Changed existing rows and new rows both need a unit name.
                If blnAdd = True Or blnUpd = True Then
                    '   名称チェック

                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        '名称が未入力の場合
                        strMsg = "単位名を入力して下さい。"
                        curRow = i
                        curCol = m_nmCol
                        Exit Try
                    End If

                End If

            Next

            ' Reached only when no row stopped the loop.
            rtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            ' Opens the failing cell before the message, then clears strMsg so the message is not
            ' shown twice.
            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 when every checked row passed; -255 after any stop.
        Return rtn

    End Function
    '******************************************************************************
    'name      :FncErrCheckKeisyo()
    'function  :敬称データチェック
    'return    :  0       正常終了
    '          それ以外  異常終了
    '******************************************************************************
    Private Function FncErrCheckKeisyo() As Integer

        Dim strMsg As String = ""
        Dim iRet As Integer
        Dim i As Integer
        Dim curRow As Integer = -1
        Dim curCol As Integer = -1

        Dim typKeisyo As New MstDef.gtypBnr
        Dim blnAdd As Boolean
        Dim blnUpd As Boolean

        Dim arColCD As New List(Of String)

        Dim rtn As Integer = -255

        ' The rules are the same as in FncErrCheckSeibiBnr, checked against the honorific table on
        ' _sheet, with every row but the blank new row.
        Try

            'データチェック
            '   リスト分繰り返し
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                'フラグクリア
                blnAdd = False
                blnUpd = False

                ' A blank registration cell on _sheet marks a new honorific row.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '   追加データチェック

                    '削除データはチェックしない
                    If CBool(_sheet.Cells(i, m_delCol).Value) = True Then
                        Continue For
                    End If
                    blnAdd = True

                    '   コードチェック
                    If _sheet.Cells(i, m_cdCol).Text = "" Then
                        'コードが未入力の場合
                        strMsg = "敬称ｺｰﾄﾞを入力して下さい。"
                        curRow = i
                        curCol = m_cdCol
                        Exit Try
                    Else
                        '   コードが存在するかチェック
                        iRet = m_clsKeisyo.GetOneKeisyo(_sheet.Cells(i, m_cdCol).Text, typKeisyo, strMsg)
                        ' A negative result from m_clsKeisyo stops with the lookup's own message,
                        ' and 0 means the code is already registered.
                        If iRet < 0 Then
                            Exit Try
                        ElseIf iRet = 0 Then
                            'キーが存在している場合
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf _
                                   & vbCrLf _
                                   & "画面に同じｺｰﾄﾞの敬称が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                   & "一度、画面を閉じてから再度開いてください。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        'キーがすでに入力されていないか
                        If arColCD.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                   & "同じｺｰﾄﾞで登録する事は出来ません。"
                            curRow = i
                            curCol = m_cdCol
                            Exit Try
                        End If

                        ' Recorded after both code checks pass; a repeat in a later new row stops
                        ' at that row.
                        arColCD.Add(_sheet.Cells(i, m_cdCol).Text)

                    End If

                Else
                    '更新データチェック
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False AndAlso
                        CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                        '変更があったデータは名称チェックを行う
                        blnAdd = True
                    End If

                End If

                ' The name rule covers new rows and changed, undeleted existing rows.
                If blnAdd = True Or blnUpd = True Then
                    '   名称チェック

                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        '名称が未入力の場合
                        strMsg = "敬称名を入力して下さい。"
                        curRow = i
                        curCol = m_nmCol
                        Exit Try
                    End If

                End If

            Next

            ' Reached only after every checked row passed.
            rtn = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally

            ' Opens the failing cell for a row failure, shows the message, then clears strMsg.
            If curRow <> -1 And curCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(curRow, curCol)
                If strMsg <> "" Then
                    MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMsg = ""
                End If
            End If

            ' Shows lookup failures and exception text without opening a cell.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' 0 when nothing failed, -255 for a failing row, a lookup failure or an exception.
        Return rtn

    End Function

End Class
