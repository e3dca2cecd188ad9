' Turns edited grid rows into add, update and delete records and writes each batch in a single
' database transaction. The honorific and contact-person masters are handled here. A background
' worker picks the update function that matches m_curTaisyo, and that function builds a record
' list that its WriteList_ partner saves. The completion handler reads the worker's result: -255
' sends the user to the top screen, and any other value redraws the list. The rest handles the
' display buttons (with required item-category codes), Enter and lookup handling on the category
' code boxes, and the column layout for list output.
Option Strict On
Option Explicit On
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

    '----------------------------------------------------------
    '　機能：補助分類登録(partial Private 定義部)
    '----------------------------------------------------------

#Region "補助分類情報更新"

    '----------------------------------------------------------
    '　機能：補助分類情報更新
    '　引数：なし
    '　戻値：成功=0、失敗=-1
    '　備考：対象マスターの内容に従って「登録」を行う
    '----------------------------------------------------------
    Private Function KousinKeisyo() As Integer

        ' Starts at -255 and stays there on every failure path, whether an Exit Try or an
        ' exception; only reaching the end sets 0. DoWork passes this value to e.Result, and the
        ' completion handler treats -255 as an error.
        KousinKeisyo = -255

        Dim strErrMsg As String = ""
        Dim Ans As DialogResult
        Dim r As Integer
        Dim ListWork As New List(Of MstDef.gtypBnr)
        Dim RecData As MstDef.gtypBnr = Nothing

        Try

            'データ変更確認
            '------------------------------------------------------------------

            '変更対象があるか？（追加、削除、変更）

            For r = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                ' The loop leaves out the blank new row that the bottom holds while the user may
                ' add. RecData is reset for every row because the same variable is reused, and the
                ' test below treats KousinSiji 0 as no change. A value left from the previous row
                ' would repeat that row's action.
                RecData.Initialize()

                ' A blank registration column marks a row that has never been saved. If such a row
                ' is ticked for deletion, KousinSiji stays 0 and the row is simply dropped with no
                ' database call.
                If _sheet.Cells(r, m_trkCol).Text = "" Then
                    '追加対象の場合
                    If CType(_sheet.Cells(r, m_delCol).Value, Boolean) = False Then
                        RecData.KousinSiji = MstDef.defKousin.Add
                    End If
                Else
                    '更新の場合
                    If CType(_sheet.Cells(r, m_delCol).Value, Boolean) = True Then
                        ' Deletion wins over the change flag. A saved row with the delete box
                        ' ticked and change column = 1 becomes a Del record only.
                        RecData.KousinSiji = MstDef.defKousin.Del
                    ElseIf CType(_sheet.Cells(r, m_chgCol).Value, Integer) = 1 Then
                        RecData.KousinSiji = MstDef.defKousin.Upd
                    End If
                End If

                If Not RecData.KousinSiji = 0 Then
                    ' The code in column 2 is the key for all three actions. A Del record carries
                    ' only this key, and its other fields keep the values set by Initialize.
                    RecData.CD = _sheet.Cells(r, 2).Text

                    If RecData.KousinSiji = MstDef.defKousin.Add Or _
                       RecData.KousinSiji = MstDef.defKousin.Upd Then
                        RecData.NM = _sheet.Cells(r, 3).Text
                        RecData.MNT_YMD = ""
                        RecData.INPMAN = gstrInpMan
                        ' The counter shown in column 7 is copied into the record as it was loaded
                        ' into the grid, and goes to FncInsert or FncUpdate together with the name
                        ' and input person.
                        RecData.CNTER = CType(_sheet.Cells(r, 7).Value, Integer)
                    End If

                    ' Records are added in grid row order, and WriteList_Keisyo applies them in
                    ' that same order.
                    ListWork.Add(RecData)
                End If

            Next

            '登録処理
            '------------------------------------------------------------------

            If WriteList_Keisyo(ListWork, strErrMsg) < 0 Then
                ' WriteList_Keisyo has already put its message in strErrMsg; leaving here keeps
                ' the result at -255 and lets Finally show the message.
                Exit Try
            End If

            ' Also reached when nothing was changed, because WriteList_Keisyo returns 0 for an
            ' empty list.
            KousinKeisyo = 0

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ' The message gets the type and method name of frame 0 of a new stack trace appended,
            ' which is the frame of this method.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name
        Finally
            ' Shows either the exception text or the message passed back from WriteList_Keisyo. An
            ' empty message means no box appears, even though the result may still be -255.
            If strErrMsg <> "" Then
                Ans = MessageBox.Show(strErrMsg, "補助分類登録", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '----------------------------------------------------------
    '　機能：補助分類テーブル登録
    '　引数：List(Of MstDef.gtypBnr) PI_WriteData -  （I/-）登録データ
    '       String PO_ErrMsg     -  （-/O）エラーメッセージ
    '　戻値：成功=0、失敗=-1
    '　備考：トランザクション制御は行うが、メッセージボックス表示は行わない
    '----------------------------------------------------------
    Private Function WriteList_Keisyo(ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                         ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 on any failure. Nothing and an empty list both return 0 without opening a
        ' transaction.
        WriteList_Keisyo = -255

        Dim IsTrans As Boolean
        Dim r As Integer
        Dim i As Integer
        Dim ListRec As MstDef.gtypBnr

        Try

            PO_ErrMsg = ""

            ' An empty batch is treated as success, so a save with no edits still lets the
            ' completion handler redraw the list.
            If PI_WriteData Is Nothing Then
                '値なし
                WriteList_Keisyo = 0 : Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                'データなし
                WriteList_Keisyo = 0 : Exit Try
            End If

            ' If BeginTrans fails, IsTrans is still False, so Finally does not roll back a
            ' transaction that never opened.
            If m_clsKeisyo.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Try
            End If

            ' Set only after BeginTrans succeeds. Finally checks it together with the result to
            ' decide whether a rollback is needed.
            IsTrans = True

            ' The first record whose database call returns non-zero stops the loop. Finally then
            ' rolls back the whole batch, so earlier rows in the same save are undone as well.
            For i = 0 To PI_WriteData.Count - 1

                ListRec = PI_WriteData.Item(i)

                Select Case ListRec.KousinSiji

                    Case MstDef.defKousin.Del

                        ' The operation log is written before the delete call, so a logged row can
                        ' still end up rolled back if this or a later record fails.
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & ListRec.CD)

                        ' A non-zero return leaves the error text in PO_ErrMsg for the caller to
                        ' display.
                        r = m_clsKeisyo.FncDelete(ListRec.CD, False, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Add

                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & ListRec.CD)

                        r = m_clsKeisyo.FncInsert(ListRec, False, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Try
                        End If

                    Case MstDef.defKousin.Upd

                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & ListRec.CD)

                        r = m_clsKeisyo.FncUpdate(ListRec, False, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Try
                        End If

                End Select

            Next

            ' IsTrans is cleared right after Commit so that Finally does not roll back a committed
            ' batch.
            m_clsKeisyo.m_Com01.Commit()
            IsTrans = False

            WriteList_Keisyo = 0

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name

        Finally
            ' Rolls back both after an Exit Try and after an exception, because in both cases the
            ' result is still -255 while the transaction is open.
            If WriteList_Keisyo <> 0 And IsTrans Then
                'トランザクション処理
                m_clsKeisyo.m_Com01.RollBack()
                IsTrans = False
            End If
        End Try

    End Function

#End Region
#Region "補助分類情報更新"

    '----------------------------------------------------------
    '　機能：補助分類情報更新
    '　引数：なし
    '　戻値：成功=0、失敗=-1
    '　備考：対象マスターの内容に従って「登録」を行う
    '----------------------------------------------------------
    Private Function KousinGotantou() As Integer

        ' Same result rule as KousinKeisyo: -255 on any failure, 0 only at the end.
        KousinGotantou = -255

        Dim strErrMsg As String = ""
        Dim Ans As DialogResult
        Dim r As Integer
        Dim ListWork As New List(Of CLS_M81_Gotantou.gtypGotantou_Rec)
        Dim RecData As CLS_M81_Gotantou.gtypGotantou_Rec = Nothing

        Try

            'データ変更確認
            '------------------------------------------------------------------

            '変更対象があるか？（追加、削除、変更）

            For r = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)

                ' Same per-row reset and blank-new-row exclusion as the honorific loop.
                RecData.Initialize()

                If _sheet.Cells(r, m_trkCol).Text = "" Then
                    '追加対象の場合
                    If CType(_sheet.Cells(r, m_delCol).Value, Boolean) = False Then
                        ' Plain numbers 1, -1 and 2 stand for add, delete and update here.
                        ' WriteList_Gotantou's Select matches the same literals, so both places
                        ' must change together.
                        RecData.KousinSiji = 1
                    End If
                Else
                    '更新の場合
                    If CType(_sheet.Cells(r, m_delCol).Value, Boolean) = True Then
                        ' As in the honorific loop, a ticked delete box on a saved row takes
                        ' priority over the change flag.
                        RecData.KousinSiji = -1
                    ElseIf CType(_sheet.Cells(r, m_chgCol).Value, Integer) = 1 Then
                        RecData.KousinSiji = 2
                    End If
                End If

                If Not RecData.KousinSiji = 0 Then
                    ' The key is the pair customer code (column 2) and contact code (column 4),
                    ' and a delete passes both to FncDelete.
                    RecData.TOKSK_CD = _sheet.Cells(r, 2).Text
                    RecData.GOTANTOU_CD = _sheet.Cells(r, 4).Text

                    If RecData.KousinSiji = 1 Or _
                       RecData.KousinSiji = 2 Then
                        ' Name, kana, phone and mail come from columns 5 to 8 and are filled only
                        ' for add and update.
                        RecData.GOTANTOU_NM = _sheet.Cells(r, 5).Text
                        RecData.GOTANTOU_KM = _sheet.Cells(r, 6).Text
                        RecData.TEL = _sheet.Cells(r, 7).Text
                        RecData.MAIL = _sheet.Cells(r, 8).Text
                        RecData.MNT_YMD = ""
                        RecData.INPMAN = gstrInpMan
                        ' The counter for this master is read from column 12.
                        RecData.CNTER = CType(_sheet.Cells(r, 12).Value, Integer)
                    End If

                    ' Records are appended in grid row order, and WriteList_Gotantou applies them
                    ' in that order.
                    ListWork.Add(RecData)
                End If

            Next

            '登録処理
            '------------------------------------------------------------------

            If WriteList_Gotantou(ListWork, strErrMsg) < 0 Then
                ' The error text set by WriteList_Gotantou is shown in Finally, and the result
                ' stays -255.
                Exit Try
            End If

            KousinGotantou = 0

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                Ans = MessageBox.Show(strErrMsg, "補助分類登録", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '----------------------------------------------------------
    '　機能：補助分類テーブル登録
    '　引数：List(Of CLS_M81_Gotantou.gtypGotantou_Rec) PI_WriteData -  （I/-）登録データ
    '       String PO_ErrMsg     -  （-/O）エラーメッセージ
    '　戻値：成功=0、失敗=-1
    '　備考：トランザクション制御は行うが、メッセージボックス表示は行わない
    '----------------------------------------------------------
    Private Function WriteList_Gotantou(ByRef PI_WriteData As List(Of CLS_M81_Gotantou.gtypGotantou_Rec), _
                         ByRef PO_ErrMsg As String) As Integer

        ' -255 on failure; Nothing or an empty list returns 0 with no transaction.
        WriteList_Gotantou = -255

        Dim IsTrans As Boolean
        Dim r As Integer
        Dim i As Integer
        Dim ListRec As CLS_M81_Gotantou.gtypGotantou_Rec

        Try

            PO_ErrMsg = ""

            If PI_WriteData Is Nothing Then
                '値なし
                WriteList_Gotantou = 0 : Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                'データなし
                WriteList_Gotantou = 0 : Exit Try
            End If

            ' The transaction is opened on m_clsGotantou.Database, and its Commit and RollBack
            ' below are called on that same object.
            If m_clsGotantou.Database.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。" : Exit Try
            End If

            ' Set only once the transaction is open, so the Finally rollback applies only to a
            ' started transaction.
            IsTrans = True

            ' The first non-zero return stops the loop, and the whole batch is rolled back in
            ' Finally.
            For i = 0 To PI_WriteData.Count - 1

                ListRec = PI_WriteData.Item(i)

                Select Case ListRec.KousinSiji

                    Case -1

                        ' The log is written before the database call and names both key codes, so
                        ' a logged row may still be rolled back.
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", 得意先コード：" & ListRec.TOKSK_CD & ", 先方担当者コード：" & ListRec.GOTANTOU_CD)

                        r = m_clsGotantou.FncDelete(ListRec.TOKSK_CD, ListRec.GOTANTOU_CD, False, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Try
                        End If

                    Case 1

                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", 得意先コード：" & ListRec.TOKSK_CD & ", 先方担当者コード：" & ListRec.GOTANTOU_CD)

                        r = m_clsGotantou.FncInsert(ListRec, False, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Try
                        End If

                    Case 2

                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", 得意先コード：" & ListRec.TOKSK_CD & ", 先方担当者コード：" & ListRec.GOTANTOU_CD)

                        r = m_clsGotantou.FncUpdate(ListRec, False, PO_ErrMsg)
                        If r <> 0 Then
                            Exit Try
                        End If

                End Select

            Next

            ' IsTrans is cleared after Commit so that Finally skips the rollback.
            m_clsGotantou.Database.Commit()
            IsTrans = False

            WriteList_Gotantou = 0

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name

        Finally
            ' Covers both Exit Try and exceptions, since the result is still -255 in both cases
            ' while the transaction is open.
            If WriteList_Gotantou <> 0 And IsTrans Then
                'トランザクション処理
                m_clsGotantou.Database.RollBack()
                IsTrans = False
            End If
        End Try

    End Function

#End Region
#Region "バックグラウンド処理"

    '----------------------------------------------------------
    '　機能：更新処理実施
    '　引数：
    '　戻値：
    '----------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(sender As Object, _
                                      e As System.ComponentModel.DoWorkEventArgs) _
    Handles bgWorkerKousin.DoWork

        Dim strErrMsg As String = ""

        Try

            ' Set first, so that an exception before the assignment at the end still leaves the
            ' -255 error marker for the completion handler.
            e.Result = -255

            ' If m_curTaisyo matches no Case, r stays -255, and the completion handler sends the
            ' user to the top screen.
            Dim r As Integer = -255

            Select Case m_curTaisyo
                Case enmTaisyo.CustomerCategory
                    r = KousinTokskBnr()

                Case enmTaisyo.ShiiresakiCategory
                    r = KousinSirskBnr()

                Case enmTaisyo.ItemCategory1
                    ' The three item-category levels share one update function, which is told the
                    ' level as the string "1", "2" or "3".
                    r = KousinHinBnr("1")

                Case enmTaisyo.ItemCategory2
                    r = KousinHinBnr("2")

                Case enmTaisyo.ItemCategory3
                    r = KousinHinBnr("3")

                Case enmTaisyo.SeibiBnr
                    r = KousinSeibiBnr()

                ' Delivery and return types share one update function.
                Case enmTaisyo.Haitatu, enmTaisyo.ReturnType
                    r = KousinHaihenKbn()

                Case enmTaisyo.EstimateRemark
                    r = KousinMitTekiyo()

                Case enmTaisyo.BillingDetailCategory
                    r = KousinSeiqMeiBnr()

                Case enmTaisyo.Gotantou
                    r = KousinGotantou()

                Case enmTaisyo.Remark
                    r = KousinTekiyou()

                Case enmTaisyo.Tani
                    r = KousinTani()

                Case enmTaisyo.Keisyo
                    r = KousinKeisyo()

            End Select

            ' Each update function shown here returns only -255 or 0, and that value is what the
            ' completion handler tests.
            e.Result = r

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------
    '　機能：データ更新中の逐時処理
    '　引数：
    '　戻値：
    '----------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, _
                                               e As System.ComponentModel.ProgressChangedEventArgs) _
    Handles bgWorkerKousin.ProgressChanged

    End Sub

    '----------------------------------------------------------
    '　機能：処理終了時の後処理
    '　引数：
    '　戻値：
    '----------------------------------------------------------
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, _
                                                  e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles bgWorkerKousin.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            'エラーが発生した場合、処理結果として-255が返っている場合
            If CType(e.Result, Integer) = -255 Then
                ' A -255 result, whether from a failed write, an exception or an unmatched master,
                ' leaves this screen through FK01_FncToTopGamenEx with this form's handle.
                FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
            Else
                ' Any other result reloads the list for the current master, so the grid shows the
                ' rows as they now stand in the database.
                FncShowItiran(m_curTaisyo)
            End If

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
            sf.GetMethod.ReflectedType.ToString() & vbCrLf & _
            sf.GetMethod.Name
        Finally
            'ProgressBarのアニメーションを終了します
            Me.Enabled = True                           'ウィンドウの操作可にする
            ' These resets run whichever branch ran and even if it threw, so the form becomes
            ' usable again after every update.
            Me.Cursor = Cursors.Default                 'マウスカーソル戻す
            Ani_ProgressRev1.EndDsp()                   'アニメーション終了
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region
#Region "一覧選択可能項目でのイベント"

    '----------------------------------------------------------
    '　機能：一覧選択可能項目でのイベント
    '　引数：
    '　戻値：
    '----------------------------------------------------------
    Private Sub txtInputDummy_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtItiranNm.KeyDown, txtItiranCd.KeyDown, txtItiranTanCd.KeyDown

        ' All three list text boxes send their keys to FncItiranKeyDown, which receives the sender
        ' so it can tell which box was used.
        Call FncItiranKeyDown(sender, e)

    End Sub

#End Region
#Region "表示・参照ボタン押下"

    '----------------------------------------------------------
    '　機能：表示ボタン押下処理
    '　引数：
    '　戻値：
    '----------------------------------------------------------
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) _
    Handles DisplayButton.Click

        ' Called before the code checks, so it runs even when a check below stops the display.
        HideEditor(True)

        ' ItemCategory2 needs a level 1 code before the list is shown. The code box is made read
        ' only only after that check passes.
        If m_curTaisyo = enmTaisyo.ItemCategory2 Then
            '2017/6/9
            If Trim(txtHinBnrCd1.Text) = "" Then
                ' The message starts with the level 1 label text, and focus moves to the empty box
                ' so the user can type the code.
                MessageBox.Show(lblHinBnr1Title.Text & "を入力して下さい。", "補助分類登録", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd1
                Exit Sub
            End If
            txtHinBnrCd1.ReadOnly = True
            '2017/6/9 END
        End If
        ' ItemCategory3 needs both the level 1 and level 2 codes. Level 1 is checked first, so focus
        ' goes to the first empty one, and both boxes are locked only when both are filled.
        If m_curTaisyo = enmTaisyo.ItemCategory3 Then
            '2017/6/9 START
            If Trim(txtHinBnrCd1.Text) = "" Then
                ' Level 1 is checked before level 2, so only one message appears even when both
                ' boxes are empty.
                MessageBox.Show(lblHinBnr1Title.Text & "を入力して下さい。", "補助分類登録", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd1
                Exit Sub
            End If
            If Trim(txtHinBnrCd2.Text) = "" Then
                MessageBox.Show(lblHinBnr2Title.Text & "を入力して下さい。", "補助分類登録", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtHinBnrCd2
                Exit Sub
            End If
            txtHinBnrCd1.ReadOnly = True
            txtHinBnrCd2.ReadOnly = True
            '2017/6/9 END
        End If

        ' The log is written only once the required codes are present, so a stopped display is not
        ' logged.
        FK01.FK01_WriteOpeLog("表示", "対象分類マスタ名: " & ReturnTaisyoName())

        '一覧表示
        Call FncShowItiran(m_curTaisyo)

    End Sub

    '----------------------------------------------------------
    '　機能：表示ボタン押下処理
    '　引数：
    '　戻値：
    '----------------------------------------------------------
    Private Sub btbtnHyoji_Gotantou_Click(sender As Object, e As EventArgs) _
    Handles btnHyoji_Gotantou.Click

        ' The customer code box is checked before the display is logged and the list is drawn.
        txtTokskCd.CdCheck()

        FK01.FK01_WriteOpeLog("表示", "対象分類マスタ名: " & ReturnTaisyoName())

        '一覧表示
        Call FncShowItiran(m_curTaisyo)

    End Sub
#End Region
#Region "商品分類1参照ボタン押下処理"

    '----------------------------------------------------------
    '　機能：商品分類1参照ボタン押下処理
    '　引数：なし
    '　戻値：なし
    '----------------------------------------------------------
    Private Sub txtHinBnrCd1_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtHinBnrCd1.KeyDown
        '2017/6/9
        If e.KeyCode() = Keys.Enter Then
            ' Enter on a filled box moves focus forward. On an empty box it opens the lookup by
            ' passing a built F4 key event to ShowSansyo.
            If txtHinBnrCd1.Text <> "" Then
                SelectNextControl(txtHinBnrCd1, True, True, True, True)
            Else
                ' The lookup is opened from code, not by a real F4 press, so Enter and F4 behave
                ' the same on an empty box.
                txtHinBnrCd1.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '----------------------------------------------------------
    '　機能：商品分類1参照終了 Subroutine
    '----------------------------------------------------------
    Private Sub txtHinBnrCd1_SansyoSelected(ByRef sender As Object, ByVal Cd As String) _
    Handles txtHinBnrCd1.SansyoSelected
        ' After a lookup choice, focus moves on from whichever control raised the event, which is
        ' cast to Control for SelectNextControl.
        SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
#End Region
#Region "商品分類2参照ボタン押下処理"
    '----------------------------------------------------------
    '　機能：商品分類2参照ボタン押下処理
    '　引数：なし
    '　戻値：なし
    '----------------------------------------------------------
    Private Sub txtHinBnrCd2_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtHinBnrCd2.KeyDown
        '2017/6/9
        If e.KeyCode() = Keys.Enter Then
            If txtHinBnrCd2.Text <> "" Then
                SelectNextControl(txtHinBnrCd2, True, True, True, True)
            Else
                ' Same Enter rule as level 1: an empty level 2 box opens the lookup through a
                ' built F4 event.
                txtHinBnrCd2.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '----------------------------------------------------------
    '　機能：商品分類2参照終了 Subroutine
    '----------------------------------------------------------
    Private Sub txtHinBnrCd2_SansyoSelected(ByRef sender As Object, ByVal Cd As String) _
    Handles txtHinBnrCd2.SansyoSelected
        ' Moves focus past the level 2 box once a lookup value has been chosen.
        SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
#End Region
#Region "リスト出力処理"

    '----------------------------------------------------------
    '　機能：リストの項目設定
    '　引数：PI_Taisyo     -  (I/- Integer)　：処理対象とする対象マスタ区分
    '       PO_KoumokuList -  (-/O List(Of gtypMstListKoumoku)：出力項目
    '　戻値：なし
    '----------------------------------------------------------
    Private Sub CreateKoumokuList(ByVal PI_Taisyo As enmTaisyo, _
                                 ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))

        Dim Rec As MstDef.gtypMstListKoumoku = Nothing

        ' One record is reused for every column; Initialize clears it before each entry is filled
        ' and added.
        Rec = New MstDef.gtypMstListKoumoku

        With PO_KoumokuList

            '既に項目がある場合を考慮する
            .Clear()

            ' A master with no Case here would get only the five common columns added after the
            ' Select.
            Select Case PI_Taisyo

                ' Each master's case adds its own columns first, and the shared columns follow.
                ' For example, the honorific master gives 2 + 5 = 7 entries.
                Case enmTaisyo.CustomerCategory
                    Rec.Initialize()
                    Rec.JpnColNm = "得意先分類コード" : Rec.SqlColNm = "TOKSK_BNR_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "得意先分類名" : Rec.SqlColNm = "TOKSK_BNR_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.ShiiresakiCategory
                    Rec.Initialize()
                    Rec.JpnColNm = "仕入先分類コード" : Rec.SqlColNm = "SIRSK_BNR_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "仕入先分類名" : Rec.SqlColNm = "SIRSK_BNR_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                ' All three item levels get the same five columns (kind, three level codes, name),
                ' so 5 + 5 = 10 entries. The labels include the level names held in gstrHIN_BNR1
                ' to gstrHIN_BNR3.
                Case enmTaisyo.ItemCategory1, enmTaisyo.ItemCategory2, enmTaisyo.ItemCategory3
                    Rec.Initialize()
                    Rec.JpnColNm = "商品分類区分" : Rec.SqlColNm = "HIN_BNR_KBN" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "商品分類１(" & gstrHIN_BNR1 & ")コード" : Rec.SqlColNm = "HIN_BNR_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "商品分類２(" & gstrHIN_BNR2 & ")コード" : Rec.SqlColNm = "HIN_BNR_CD1" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "商品分類３(" & gstrHIN_BNR3 & ")コード" : Rec.SqlColNm = "HIN_BNR_CD2" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "商品分類名" : Rec.SqlColNm = "HIN_BNR_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.SeibiBnr
                    Rec.Initialize()
                    Rec.JpnColNm = "整備分類コード" : Rec.SqlColNm = "SEIBI_BNR_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "整備分類名" : Rec.SqlColNm = "SEIBI_BNR_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.Haitatu
                    Rec.Initialize()
                    Rec.JpnColNm = "配達区分コード" : Rec.SqlColNm = "HAIHEN_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "配達区分名" : Rec.SqlColNm = "HAIHEN_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                ' Return type reads the same SQL columns as delivery; only the Japanese headings
                ' differ.
                Case enmTaisyo.ReturnType
                    Rec.Initialize()
                    Rec.JpnColNm = "返却区分コード" : Rec.SqlColNm = "HAIHEN_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "返却区分名" : Rec.SqlColNm = "HAIHEN_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.Remark
                    Rec.Initialize()
                    Rec.JpnColNm = "摘要コード" : Rec.SqlColNm = "TEKI_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "摘要名" : Rec.SqlColNm = "TEKI_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.Tani
                    Rec.Initialize()
                    Rec.JpnColNm = "単位コード" : Rec.SqlColNm = "TANI_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "単位名" : Rec.SqlColNm = "TANI_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.Keisyo
                    Rec.Initialize()
                    Rec.JpnColNm = "敬称コード" : Rec.SqlColNm = "KEISYO_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "敬称名" : Rec.SqlColNm = "KEISYO_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                Case enmTaisyo.EstimateRemark
                    Rec.Initialize()
                    Rec.JpnColNm = "見積摘要コード" : Rec.SqlColNm = "MITTEKI_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "見積摘要名" : Rec.SqlColNm = "MITTEKI_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                ' The billing detail master adds a third column, the aggregation flag, giving 3 +
                ' 5 = 8 entries.
                Case enmTaisyo.BillingDetailCategory
                    Rec.Initialize()
                    Rec.JpnColNm = "請求明細分類No" : Rec.SqlColNm = "SEIQ_MEI_BNR_NO" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "請求明細分類名" : Rec.SqlColNm = "SEIQ_MEI_BNR_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "商品別繰越数集計フラグ" : Rec.SqlColNm = "RENT_SYUKEI_FL" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

                ' The contact-person master has seven columns, including the customer name from
                ' TOKSK_NM1, so 7 + 5 = 12 entries.
                Case enmTaisyo.Gotantou
                    Rec.Initialize()
                    Rec.JpnColNm = "得意先コード" : Rec.SqlColNm = "TOKSK_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "得意先名" : Rec.SqlColNm = "TOKSK_NM1" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "先方担当者コード" : Rec.SqlColNm = "GOTANTOU_CD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "先方担当者名" : Rec.SqlColNm = "GOTANTOU_NM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "先方担当者カナ" : Rec.SqlColNm = "GOTANTOU_KM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "連絡先" : Rec.SqlColNm = "TEL" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
                    Rec.Initialize()
                    Rec.JpnColNm = "メール" : Rec.SqlColNm = "MAIL" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)

            End Select

            ' The shared columns are appended for every master. The input person code is the only
            ' one formatted as text; the timestamps, short name and counter use the general
            ' format.
            Rec.Initialize()
            Rec.JpnColNm = "登録日時" : Rec.SqlColNm = "TRK_YMD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral : Rec.checked = False : .Add(Rec)
            Rec.Initialize()
            Rec.JpnColNm = "更新日時" : Rec.SqlColNm = "MNT_YMD" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral : Rec.checked = False : .Add(Rec)
            Rec.Initialize()
            Rec.JpnColNm = "入力担当者コード" : Rec.SqlColNm = "INPMAN" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlText : Rec.checked = False : .Add(Rec)
            Rec.Initialize()
            Rec.JpnColNm = "入力担当者略名" : Rec.SqlColNm = "INPMAN_RM" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral : Rec.checked = False : .Add(Rec)
            Rec.Initialize()
            Rec.JpnColNm = "更新回数" : Rec.SqlColNm = "CNTER" : Rec.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral : Rec.checked = False : .Add(Rec)

        End With

    End Sub


#End Region

End Class
