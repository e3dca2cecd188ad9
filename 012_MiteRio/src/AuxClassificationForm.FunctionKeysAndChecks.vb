' Handles the function keys and the input checks of a form that registers several kinds of
' classification and list entries in a FarPoint Spread grid, with m_curTaisyo choosing which kind
' is on screen. F5 checks the grid for the current kind and, when the check passes, leaves the
' form disabled and starts bgWorkerKousin. F6 discards edits and reloads, F8 switches kind through
' CategoryPickerForm by checking a radio button, and F10 writes the current kind's list to an
' Excel file, remembering the chosen file in the user INI file. The check functions share _sheet,
' the column indexes m_trkCol, m_cdCol, m_nmCol, m_delCol and m_chgCol, and m_kengenAdd. Each one
' returns 0 on success or -255 on failure, and has already shown its message by the time it
' returns.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    '***メンバー変数　注釈
    '****************************************************
    '*** m_curTaisyo         :　現在選択している対象
    '****************************************************

    'クラスモジュール


    Protected Overrides Sub SubF5Syori()
        Dim wkMsg As String = ""
        ' blnStart tells Finally whether the background worker took over; while it is False,
        ' Finally re-enables the form, resets the cursor and stops the animation.
        Dim blnStart As Boolean = False

        Try

            HideEditor(True)

            Me.lblSetumei.Text = ""

            ' The form is disabled before the checks run, so every Exit Sub below still passes
            ' through Finally, where blnStart is False and the form is restored.
            Me.Enabled = False

            Me.Cursor = Cursors.WaitCursor

            '処理中のアニメーションを開始
            Me.Ani_ProgressRev1.StartDsp()

            ' A check that returns a negative value has already shown its message, and has placed
            ' the editor on the bad cell when it could locate one, so Exit Sub only has to stop.
            ' Haitatu and ReturnType share FncErrCheckHaihen. A kind with no Case here gets no
            ' check, and the worker still starts.
            Select Case m_curTaisyo
                Case enmTaisyo.CustomerCategory
                    If FncErrCheckTokskBnr() < 0 Then Exit Sub
                Case enmTaisyo.ShiiresakiCategory
                    If FncErrCheckSirskBnr() < 0 Then Exit Sub
                Case enmTaisyo.ItemCategory1
                    If FncErrCheckHinBnr("1") < 0 Then Exit Sub
                Case enmTaisyo.ItemCategory2
                    If FncErrCheckHinBnr("2") < 0 Then Exit Sub
                Case enmTaisyo.ItemCategory3
                    If FncErrCheckHinBnr("3") < 0 Then Exit Sub
                Case enmTaisyo.SeibiBnr
                    If FncErrCheckSeibiBnr() < 0 Then Exit Sub

                Case enmTaisyo.Haitatu
                    If FncErrCheckHaihen() < 0 Then Exit Sub
                Case enmTaisyo.ReturnType
                    If FncErrCheckHaihen() < 0 Then Exit Sub

                Case enmTaisyo.EstimateRemark
                    If FncErrCheckMitTekiyo() < 0 Then Exit Sub

                Case enmTaisyo.BillingDetailCategory
                    If FncErrCheckSeiqMeiBnr() < 0 Then Exit Sub

                Case enmTaisyo.Gotantou
                    If FncErrCheckGotantou() < 0 Then Exit Sub

                Case enmTaisyo.Remark
                    If FncErrCheckTekiyou() < 0 Then Exit Sub
                Case enmTaisyo.Tani
                    If FncErrCheckTani() < 0 Then Exit Sub
                Case enmTaisyo.Keisyo
                    If FncErrCheckKeisyo() < 0 Then Exit Sub
            End Select

            ' blnStart is set just before RunWorkerAsync, so Finally leaves the form disabled,
            ' with the wait cursor and the animation still running, once the worker is started.
            blnStart = True

            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so the message names this
            ' class and method, not the place where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name

        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnStart = False Then
                Me.Enabled = True

                Me.Cursor = Cursors.Default
                '処理中のアニメーションを終了
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current kind, first asking to discard pending input when there is
    ''' any.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim wkMsg As String = ""

        Try

            HideEditor(True)

            ' An enabled F5 button is used as the sign that the grid holds input not yet
            ' registered, so the confirmation is asked only then.
            If Me.btnF5.Enabled = True Then
                '入力中の内容は消去されます。再読み込みを行いますか？
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                    ' On No, the editor is reopened where the user was: the code column of row 0
                    ' when m_curRow is negative, otherwise the cell at m_curRow and m_curCol.
                    If m_curRow < 0 Then
                        ShowEditor(0, m_cdCol)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If
            ' ItemCategory2 and ItemCategory3 only refresh the state here. The other categories also
            ' reload the list with FncShowItiran.
            If m_curTaisyo = enmTaisyo.ItemCategory2 Or m_curTaisyo = enmTaisyo.ItemCategory3 Then
                FncShowItiran_State(m_curTaisyo)
            Else
                FncShowItiran_State(m_curTaisyo)
                FncShowItiran(m_curTaisyo)
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                & st.GetMethod().Name

        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' Opens the category picker and, when a different kind is chosen, switches to it by checking
    ''' that kind's radio button. Pending input is discarded first, with the user's consent.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        Dim strMsg As String = ""
        Try
            HideEditor(True)

            ' The question is the same as in F6, but here the default button is Button2 (No), so
            ' pressing Enter keeps the input.
            If Me.btnF5.Enabled = True Then
                '入力内容は登録されていません。破棄してもよろしいですか？
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ' On No, the editor goes back to the active cell of the sheet. Exit Sub still
                    ' runs Finally, which re-enables the form.
                    ShowEditor(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex)
                    Exit Sub
                End If
            End If

            ' Disabling F5 marks the grid as having nothing pending. This happens whether or not
            ' the picker is later cancelled.
            Me.btnF5.Enabled = False

            ' The picker is created hidden and preset with the current kind; after OK, its
            ' m_Taisyo holds the kind that was chosen.
            Dim frm As New CategoryPickerForm
            frm.Visible = False
            frm.m_Taisyo = m_curTaisyo

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The switch is made only by checking the matching radio button, and only when a
                ' different category was picked. EstimateRemark maps to radMitTekiyo and
                ' Remark to radTekiyou.
                If frm.m_Taisyo <> m_curTaisyo Then
                    Select Case frm.m_Taisyo
                        Case enmTaisyo.CustomerCategory
                            Me.CustomerClassRadio.Checked = True
                        Case enmTaisyo.ShiiresakiCategory
                            Me.SupplierClassRadio.Checked = True
                        Case enmTaisyo.ItemCategory1
                            Me.ProductClass1Radio.Checked = True
                        Case enmTaisyo.ItemCategory2
                            Me.ProductClass2Radio.Checked = True
                        Case enmTaisyo.ItemCategory3
                            Me.ProductClass3Radio.Checked = True
                        Case enmTaisyo.SeibiBnr
                            Me.radSeibiBnr.Checked = True
                        Case enmTaisyo.Haitatu
                            Me.radHaitatu.Checked = True
                        Case enmTaisyo.ReturnType
                            Me.ReturnClassRadio.Checked = True
                        Case enmTaisyo.EstimateRemark
                            Me.radMitTekiyo.Checked = True
                        Case enmTaisyo.BillingDetailCategory
                            Me.radSeiqMeiBnr.Checked = True
                        Case enmTaisyo.Gotantou
                            Me.radGotantou.Checked = True
                        Case enmTaisyo.Remark
                            Me.radTekiyou.Checked = True
                        Case enmTaisyo.Tani
                            Me.radTani.Checked = True
                        Case enmTaisyo.Keisyo
                            Me.radKeisyo.Checked = True
                    End Select
                End If
            End If

            ' The dialog is disposed on both OK and Cancel, because a form shown with ShowDialog
            ' is not disposed when it closes.
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & st.GetMethod().Name
        Finally
            ' Finally always re-enables the form, resets the cursor and stops the animation, even
            ' on the paths where this method did not change them.
            Me.Enabled = True

            Me.Cursor = Cursors.Default
            '処理中のアニメーションを終了
            Me.Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Exports the current kind's list to an Excel file that the user picks, using the template
    ''' kept under FK01.gstrXlsDirNm.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim wkMsg As String = ""
        Try


            '帳票レイアウトファイルがあるかを確認する
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then

                wkMsg = "テンプレートファイルがありません" & vbCrLf _
                         & "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"

                ' Exit Try jumps straight to Finally, which shows the message held in wkMsg.
                Exit Try
            End If

            Dim dlgFileW As New SaveFileDialog

            ' Each kind sets the default file name and fills m_List through CreateKoumokuList. A
            ' kind with no Case here leaves the file name empty and m_List as it was.
            Select Case m_curTaisyo
                Case enmTaisyo.CustomerCategory
                    dlgFileW.FileName = "得意先分類リスト"
                    CreateKoumokuList(enmTaisyo.CustomerCategory, m_List)
                Case enmTaisyo.ShiiresakiCategory
                    dlgFileW.FileName = "仕入先分類リスト"
                    CreateKoumokuList(enmTaisyo.ShiiresakiCategory, m_List)
                ' All three product levels export the same list, built as ItemCategory1.
                Case enmTaisyo.ItemCategory1, enmTaisyo.ItemCategory2, enmTaisyo.ItemCategory3
                    dlgFileW.FileName = "商品分類リスト"
                    CreateKoumokuList(enmTaisyo.ItemCategory1, m_List)
                Case enmTaisyo.SeibiBnr
                    dlgFileW.FileName = "整備分類リスト"
                    CreateKoumokuList(enmTaisyo.SeibiBnr, m_List)
                Case enmTaisyo.Haitatu
                    dlgFileW.FileName = "配達区分リスト"
                    CreateKoumokuList(enmTaisyo.Haitatu, m_List)
                Case enmTaisyo.ReturnType
                    dlgFileW.FileName = "返却区分リスト"
                    CreateKoumokuList(enmTaisyo.ReturnType, m_List)
                Case enmTaisyo.EstimateRemark
                    dlgFileW.FileName = "見積摘要リスト"
                    CreateKoumokuList(enmTaisyo.EstimateRemark, m_List)
                Case enmTaisyo.BillingDetailCategory
                    dlgFileW.FileName = "請求明細分類リスト"
                    CreateKoumokuList(enmTaisyo.BillingDetailCategory, m_List)
                Case enmTaisyo.Gotantou
                    dlgFileW.FileName = "先方担当者リスト"
                    CreateKoumokuList(enmTaisyo.Gotantou, m_List)
                Case enmTaisyo.Remark
                    dlgFileW.FileName = "摘要リスト"
                    CreateKoumokuList(enmTaisyo.Remark, m_List)
                Case enmTaisyo.Tani
                    dlgFileW.FileName = "単位リスト"
                    CreateKoumokuList(enmTaisyo.Tani, m_List)
                Case enmTaisyo.Keisyo
                    dlgFileW.FileName = "敬称リスト"
                    CreateKoumokuList(enmTaisyo.Keisyo, m_List)

            End Select

            'ユーザINIファイルにカレントパスがあるかどうか見て無ければデフォルトのパスとする
            Dim xlsPath As String = ""
            Dim outPath As String = ""
            Dim outDrv As String = ""
            ' The last saved file is read from the user INI file, in the section named after this
            ' form under the key XlsPath. It is used only when the read returns 0 and the value is
            ' not empty. Its folder becomes the starting directory, and a failed split or a
            ' missing value falls back to FK01.gstrMyTmpDirNm.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", xlsPath) = 0 And xlsPath <> "" Then
                'エクセルパスフルパスをパスとドライブに分ける （戻り値0=正常終了/-1=異常終了）
                If Com05.Com05_PathSeparate(xlsPath, outPath, outDrv) < 0 Then
                    outPath = FK01.gstrMyTmpDirNm
                End If
            Else
                outPath = FK01.gstrMyTmpDirNm
            End If

            dlgFileW.InitialDirectory = outPath

            dlgFileW.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            ' FilterIndex is 1-based, so 1 selects the .xlsx filter.
            dlgFileW.FilterIndex = 1
            dlgFileW.Title = "保存先のファイルを指定してください"
            'ダイアログを表示する
            If dlgFileW.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                'キャンセルされたら終了
                Exit Try
            End If

            'ユーザIniファイルに書き込む
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", dlgFileW.FileName)

            'ユーザーが選択した名前を含むファイルがディレクトリに存在する場合（上書き）
            Try
                'まずファイルを削除
                File.Delete(dlgFileW.FileName)
            Catch ex As Exception
                wkMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            ' The three product levels go through MakeExcel_Direct_HinBnr, and every other kind
            ' through MakeExcel_Direct. Both fill wkMsg themselves, and Finally shows it when it
            ' is not empty.
            Select Case m_curTaisyo
                Case enmTaisyo.ItemCategory1, enmTaisyo.ItemCategory2, enmTaisyo.ItemCategory3
                    '商品分類リスト出力
                    If MakeExcel_Direct_HinBnr(m_List, dlgFileW.FileName, wkMsg) < 0 Then
                        Exit Try
                    End If
                Case Else
                    '通常(1行に補助分類の項目が並ぶ)リスト出力
                    MakeExcel_Direct(m_List, dlgFileW.FileName, wkMsg)
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & st.GetMethod().Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' Checks the customer classification rows before registration. New rows that are not ticked
    ''' for deletion must have a code that is not already in the database and not repeated further
    ''' up the grid, and a name. Changed rows need only a name.
    ''' </summary>
    Private Function FncErrCheckTokskBnr() As Integer

        Dim strMSG As String = ""

        Dim intRtn As Integer
        Dim intRow As Integer

        Dim intErRow As Integer = -1         'エラーが発生した場所（行）
        Dim intErCol As Integer = -1         'エラーが発生した場所（列）

        ' typTksk receives the record found by GetOneTokskBnr. Only the return code is used here.
        Dim typTksk As New MstDef.gtypBnr
        Dim blnCheck As Boolean
        Dim blnUpdate As Boolean

        ' lstCdStr collects the codes of the new rows accepted so far, in grid order, for the
        ' duplicate check.
        Dim lstCdStr As New List(Of String)

        ' intFncVal stays -255 unless the loop finishes. Every Exit Try and every exception
        ' therefore returns -255.
        Dim intFncVal As Integer = -255

        Try
            ' The blank new row at the bottom, there only while the user may add, is not checked.
            For intRow = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                blnCheck = False
                blnUpdate = False

                ' Select Case True runs only the first case that holds. A row with an empty
                ' m_trkCol is treated as a new entry; a row ticked in m_delCol skips all checks; a
                ' registered row with m_chgCol equal to 1 gets only the name check; any other
                ' registered row is not checked.
                Select Case True
                    Case _sheet.Cells(intRow, m_trkCol).Text = ""

                        ' A new row ticked for deletion is skipped, so its blank code or name
                        ' raises no error.
                        If CBool(_sheet.Cells(intRow, m_delCol).Value) = True Then
                        Else
                            blnCheck = True
                            If _sheet.Cells(intRow, m_cdCol).Text = "" Then
                                strMSG = "得意先分類ｺｰﾄﾞを入力して下さい。"
                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            ' A negative return is a lookup failure, and its text comes back in
                            ' strMSG. A return of 0 means the code already exists, so the row is
                            ' rejected. Any other return lets the row go on to the duplicate
                            ' check.
                            intRtn = m_clsTokskBnr.GetOneTokskBnr(_sheet.Cells(intRow, m_cdCol).Text _
                                                               , typTksk, strMSG)
                            If intRtn < 0 Then
                                '異常
                                Exit Try
                            ElseIf intRtn = 0 Then

                                strMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                           & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf _
                                           & "画面に同じｺｰﾄﾞの得意先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                           & "一度、画面を閉じてから再度開いてください。"

                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            ' The comparison is an exact string match against earlier new rows
                            ' only. For example, "01" and "1" are different codes here, and a code
                            ' equal to a registered row on screen is caught by the database lookup
                            ' instead.
                            If lstCdStr.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                                '同じコードが重複している
                                strMSG = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                           & "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            lstCdStr.Add(_sheet.Cells(intRow, m_cdCol).Text)

                        End If
                    Case CBool(_sheet.Cells(intRow, m_delCol).Value) = True

                    Case CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1

                        blnCheck = True

                End Select

                ' Only rows marked by the cases above need a name. Deleted rows and unchanged
                ' registered rows pass with any name.
                If blnCheck = True Or blnUpdate = True Then
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then
                        strMSG = "得意先分類名を入力して下さい。"
                        intErRow = intRow
                        intErCol = m_nmCol
                        Exit Try
                    End If
                End If

            Next

            intFncVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name
        Finally
            ' When the error has a cell, the form is re-enabled, the grid gets focus and the
            ' editor opens on that cell before the message is shown. The message is then cleared
            ' so the second check does not show it again.
            If intErRow <> -1 And intErCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErRow, intErCol)

                If strMSG <> "" Then
                    MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMSG = ""
                End If
            End If

            ' Errors without a cell, such as lookup failures and exceptions, are shown only here.
            ' The form stays disabled until the caller's Finally restores it.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intFncVal
    End Function

    ''' <summary>
    ''' Checks the supplier classification rows with the same rules as the customer check, looking
    ''' codes up through m_clsSirskBnr.GetOneSirskBnr.
    ''' </summary>
    Private Function FncErrCheckSirskBnr() As Integer

        Dim strMSG As String = ""

        Dim intRtn As Integer
        Dim intRow As Integer

        Dim intErRow As Integer = -1         'エラーが発生した場所（行）
        Dim intErCol As Integer = -1         'エラーが発生した場所（列）

        Dim typSksk As New MstDef.gtypBnr
        Dim blnCheck As Boolean
        Dim blnUpdate As Boolean

        Dim lstCdStr As New List(Of String)

        Dim intFncVal As Integer = -255

        Try
            ' For example, with RowCount 5 the loop checks rows 0 to 3 when m_kengenAdd is True,
            ' and rows 0 to 4 when it is False.
            For intRow = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                blnCheck = False
                blnUpdate = False

                Select Case True
                    Case _sheet.Cells(intRow, m_trkCol).Text = ""

                        ' A new row ticked for deletion passes without any check.
                        If CBool(_sheet.Cells(intRow, m_delCol).Value) = True Then
                        Else

                            blnCheck = True
                            If _sheet.Cells(intRow, m_cdCol).Text = "" Then
                                strMSG = "仕入先分類ｺｰﾄﾞを入力して下さい。"
                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            ' As in the customer check, a negative return is a failure reported in
                            ' strMSG, and 0 means the code is already registered.
                            intRtn = m_clsSirskBnr.GetOneSirskBnr(_sheet.Cells(intRow, m_cdCol).Text _
                                                               , typSksk, strMSG)
                            If intRtn < 0 Then
                                '異常
                                Exit Try
                            ElseIf intRtn = 0 Then

                                strMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                           & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf _
                                           & "画面に同じｺｰﾄﾞの仕入先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                           & "一度、画面を閉じてから再度開いてください。"

                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            ' Only codes of new rows enter lstCdStr, so two new rows with the same
                            ' code are rejected at the second of them.
                            If lstCdStr.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                                '同じコードが重複している
                                strMSG = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                           & "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            lstCdStr.Add(_sheet.Cells(intRow, m_cdCol).Text)

                        End If
                    Case CBool(_sheet.Cells(intRow, m_delCol).Value) = True

                    Case CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1

                        blnCheck = True

                End Select

                ' The name is required for new rows that are not deleted and for changed
                ' registered rows.
                If blnCheck = True Or blnUpdate = True Then
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then
                        strMSG = "仕入先分類名を入力して下さい。"
                        intErRow = intRow
                        intErCol = m_nmCol
                        Exit Try
                    End If
                End If

            Next

            intFncVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name
        Finally
            ' Errors with a cell position put the editor on the bad cell before the message
            ' appears. The message is then cleared so it is not shown twice.
            If intErRow <> -1 And intErCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErRow, intErCol)

                If strMSG <> "" Then
                    MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMSG = ""
                End If
            End If

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intFncVal

    End Function

    ''' <summary>
    ''' Checks the product classification rows for the level passed in PI_Kbn ("1", "2" or "3").
    ''' SubF5Syori passes the level that matches m_curTaisyo.
    ''' </summary>
    Private Function FncErrCheckHinBnr(ByVal PI_Kbn As String) As Integer

        Dim strMSG As String = ""

        Dim intRtn As Integer
        Dim intRow As Integer

        Dim intErRow As Integer = -1         'エラーが発生した場所（行）
        Dim intErCol As Integer = -1         'エラーが発生した場所（列）

        Dim typHinBnr As New MstDef.gtypBnr
        Dim blnCheck As Boolean
        Dim blnUpdate As Boolean

        Dim lstCdStr As New List(Of String)

        Dim intFncVal As Integer = -255

        Try
            Dim wkNm As String = ""
            ' wkNm only feeds the messages. It follows m_curTaisyo, and any value other than
            ' ItemCategory1 or ItemCategory2 gets the third label.
            If m_curTaisyo = enmTaisyo.ItemCategory1 Then
                wkNm = FK01.gstrHIN_BNR1
            ElseIf m_curTaisyo = enmTaisyo.ItemCategory2 Then
                wkNm = FK01.gstrHIN_BNR2
            Else
                wkNm = FK01.gstrHIN_BNR3
            End If

            ' Same row range as the other checks: the last row is left out when m_kengenAdd is
            ' True.
            For intRow = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                blnCheck = False
                blnUpdate = False

                Select Case True
                    Case _sheet.Cells(intRow, m_trkCol).Text = ""

                        ' A new row ticked for deletion is skipped entirely.
                        If CBool(_sheet.Cells(intRow, m_delCol).Value) = True Then
                        Else

                            blnCheck = True
                            If _sheet.Cells(intRow, m_cdCol).Text = "" Then
                                strMSG = wkNm & "ｺｰﾄﾞを入力して下さい。"
                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            ' Besides the level and the code, the lookup takes the trimmed text of
                            ' txtHinBnrCd1 and txtHinBnrCd2, so whether a code counts as already
                            ' registered depends on those two boxes as well. The return codes are
                            ' read as in the other checks: negative is a failure, and 0 means the
                            ' code exists.
                            intRtn = m_clsHinBnr.GetOneHinBnr(PI_Kbn, _sheet.Cells(intRow, m_cdCol).Text, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), typHinBnr, strMSG)

                            If intRtn < 0 Then
                                '異常
                                Exit Try
                            ElseIf intRtn = 0 Then

                                strMSG = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf _
                                           & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf _
                                           & "画面に同じｺｰﾄﾞの" & wkNm & "が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf _
                                           & "一度、画面を閉じてから再度開いてください。"

                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            ' Duplicates are checked only among the new rows above, by exact text.
                            If lstCdStr.IndexOf(_sheet.Cells(intRow, m_cdCol).Text) <> -1 Then
                                '同じコードが重複している
                                strMSG = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf _
                                           & "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErRow = intRow
                                intErCol = m_cdCol
                                Exit Try
                            End If

                            lstCdStr.Add(_sheet.Cells(intRow, m_cdCol).Text)

                        End If
                    Case CBool(_sheet.Cells(intRow, m_delCol).Value) = True

                    ' A registered row with m_chgCol equal to 1 gets only the name check below.
                    Case CInt(_sheet.Cells(intRow, m_chgCol).Value) = 1

                        blnCheck = True

                End Select

                ' The name message uses wkNm, so it names the level that is on screen.
                If blnCheck = True Or blnUpdate = True Then
                    If _sheet.Cells(intRow, m_nmCol).Text = "" Then
                        strMSG = wkNm & "名を入力して下さい。"
                        intErRow = intRow
                        intErCol = m_nmCol
                        Exit Try
                    End If
                End If

            Next

            intFncVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                       & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                       & st.GetMethod().Name
        Finally
            ' The editor is placed on the bad cell before the message is shown, and the message is
            ' cleared so that the check below does not repeat it.
            If intErRow <> -1 And intErCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(intErRow, intErCol)

                If strMSG <> "" Then
                    MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strMSG = ""
                End If
            End If

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns 0 only when every row in the range passed; otherwise -255, with the message
        ' already shown.
        Return intFncVal

    End Function

End Class
