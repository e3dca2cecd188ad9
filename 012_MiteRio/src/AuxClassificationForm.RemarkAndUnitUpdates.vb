' Saves the grid edits of the auxiliary classification screen to one of five masters: the
' allocation kind, estimate remark, billing detail number, remark and unit masters. For each
' master, a Kousin function reads the grid rows and turns each row's registered, delete and
' changed cells into an Add, Del, Upd or Skip record, collecting the non-skip records in a list.
' It passes that list to its paired write function. The write function opens a transaction on that
' master's data object, logs and applies each record in list order, and commits only if every call
' returns 0; any failure or exception rolls back the whole batch. Each function returns -255 until
' it reaches the end, and only the Kousin side shows an error message box.
Option Strict Off
Option Explicit On

Partial Public Class AuxClassificationForm
    Inherits MiteRio.FRM_COM01_001

#Region "クラス変数"

#End Region


#Region "クラス内補助処理"

#Region "内容更新処理の実体（作成した更新補助の数だけ作る）"

    ''' <summary>
    ''' 配賦区分マスタの内容を更新する
    ''' </summary>
    ''' <returns>0=正常終了  0以外=異常、処理中断</returns>
    ''' <remarks></remarks>
    Private Function KousinHaihenKbn() As Integer
        Dim aIntRow As Integer                              'ループカウンタ
        Dim strErrMsg As String = ""                        'エラーメッセージ
        ' One working record is reused for every row and reset by Initialize at the top of each
        ' pass, so values from the previous row do not carry over.
        Dim udtWriteData As MstDef.gtypBnr                  '書き込みデータ
        Dim ColWriteData As New List(Of MstDef.gtypBnr)     '書き込みデータ
        Dim intRtn As Integer                               '関数戻り地
        '   変数初期化
        KousinHaihenKbn = -255
        ' The record is created here, before the Try, so that the Initialize calls inside the loop
        ' always have an instance to act on.
        udtWriteData = New MstDef.gtypBnr()

        ' Any exception while reading cells (for example a CInt or CBool on text that will not
        ' convert) lands in the Catch below, so no list is written and the function keeps -255.
        Try
            ' Reads every row of _sheet, the last one included, as these kinds get no blank new
            ' row; the MitTekiyo, Tekiyou and Tani versions leave that row out.
            For aIntRow = 0 To _sheet.RowCount - 1
                ' A row whose KousinSiji is still Skip after the checks below is not written.
                udtWriteData.Initialize()
                '   ---更新指示の判断---
                If _sheet.Cells(aIntRow, m_trkCol).Text = "" Then
                    '   マスタに未登録
                    If CBool(_sheet.Cells(aIntRow, m_delCol).Value) = False Then
                        ' An unregistered row with its delete box clear becomes an insert; an
                        ' unregistered row with the box ticked stays Skip, so a new row the user
                        ' deleted before saving is never sent to the master.
                        udtWriteData.KousinSiji = MstDef.defKousin.Add
                    End If
                Else
                    '   マスタに登録済
                    If CBool(_sheet.Cells(aIntRow, m_delCol).Value) = True Then
                        ' A registered row with its delete box ticked is deleted, whatever its
                        ' changed cell says, because the delete check comes before the change
                        ' check.
                        udtWriteData.KousinSiji = MstDef.defKousin.Del
                    Else
                        ' Only a changed cell holding exactly 1 gives an update; an empty cell
                        ' converts to 0 through CInt, so an untouched registered row stays Skip.
                        If CInt(_sheet.Cells(aIntRow, m_chgCol).Value) = 1 Then
                            udtWriteData.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If
                End If

                '   ---更新指示の値代入---
                If udtWriteData.KousinSiji <> MstDef.defKousin.Skip Then
                    ' The code in column 2 is copied for every action, because the write step uses
                    ' it to find the row and to build the log text.
                    udtWriteData.CD = _sheet.Cells(aIntRow, 2).Text

                    ' Only Haitatu and ReturnType set HAIHEN_FL; for any other m_curTaisyo it
                    ' keeps the value Initialize left. The code and this flag identify the row for
                    ' a delete as well.
                    Select Case m_curTaisyo
                        ' Delivery and return kinds share the allocation kind master and are told
                        ' apart only by this flag, which is also passed to the delete.
                        Case enmTaisyo.Haitatu
                            udtWriteData.HAIHEN_FL = FKDef.genmHaihenFl.UriHaitatu
                        Case enmTaisyo.ReturnType
                            udtWriteData.HAIHEN_FL = FKDef.genmHaihenFl.UriHenkyaku
                    End Select

                    ' Name, user and counter are filled only for Add and Upd; a Del record gets
                    ' nothing from the grid beyond the code.
                    If udtWriteData.KousinSiji = MstDef.defKousin.Add Or udtWriteData.KousinSiji = MstDef.defKousin.Upd Then
                        ' Column 3 holds the name that is written on insert and update.
                        udtWriteData.NM = _sheet.Cells(aIntRow, 3).Text

                        ' The maintenance date is sent blank; the master class receives no date
                        ' from this screen.
                        udtWriteData.MNT_YMD = ""
                        ' The input user for every written row is the one held in FK01.gstrInpMan.
                        udtWriteData.INPMAN = FK01.gstrInpMan
                        ' Column 7 is read as a number and goes with the record; an empty cell
                        ' gives 0.
                        udtWriteData.CNTER = CInt(_sheet.Cells(aIntRow, 7).Value)
                    End If
                    ' Records are kept in grid row order, and the write step applies them in that
                    ' same order.
                    ColWriteData.Add(udtWriteData)
                End If
            Next

            ' An empty list is allowed: the write function then returns 0 without opening a
            ' transaction, so saving with no edits still succeeds.
            intRtn = WriteList_HaihenKbn(ColWriteData, strErrMsg)
            ' The write function returns only -255 or 0, so this test catches every failure; its
            ' message is already in strErrMsg, and the Finally block shows it.
            If intRtn < 0 Then
                Exit Function
            End If
            ' Reached only after a successful write, so the caller can read 0 as "master
            ' committed".
            KousinHaihenKbn = 0

        Catch ex As Exception
            ' Frame 0 of a trace created here is this method, so the message names this class and
            ' KousinHaihenKbn itself.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The exception text comes first, then a blank line, then the class and method names,
            ' so the box shows the reason above the location.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The box appears both for exceptions caught here and for messages returned by the
            ' write step, but not on success, because strErrMsg stays empty then.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' リストの内容をマスタに反映（配賦区分マスタの更新）
    ''' </summary>
    ''' <param name="PI_WriteData">書き込みデータ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常    0以外=異常  
    ''' <para>[例外]</para>
    '''   なし
    ''' </returns>
    ''' <remarks></remarks>
    Private Function WriteList_HaihenKbn( _
                                    ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' Set only after BeginTrans succeeds, so the Finally block never rolls back a transaction
        ' that did not start.
        Dim blnDBBegin As Boolean                           'トランザクション区分
        Dim aIntRow As Integer                              '処理対象行
        Dim intRtn As Integer                               '関数戻り値
        Dim aUDTWriteData As MstDef.gtypBnr                 '書き込みデータ
        '   -----------------------------------------
        '   初期処理
        '   -----------------------------------------
        WriteList_HaihenKbn = -255
        ' The message is cleared first so the caller sees text only when something failed during
        ' this call.
        PO_ErrMsg = ""
        '   更新データが存在しないなら終了
        If PI_WriteData Is Nothing Then
            ' A Nothing list is treated as "nothing to save", which counts as success.
            WriteList_HaihenKbn = 0
            Exit Function
        End If
        ' With no records the transaction is never opened, so the data object is not touched.
        If PI_WriteData.Count = 0 Then
            WriteList_HaihenKbn = 0
            Exit Function
        End If

        '   -----------------------------------------
        '   書き込み処理
        '   -----------------------------------------
        Try
            'トランザクション開始
            If m_clsHaihen.m_Com01.BeginTrans <> 0 Then
                ' Leaving here keeps -255 with blnDBBegin still False, so no rollback is tried for
                ' the transaction that failed to begin.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' From this point any early exit or exception leads to a rollback in Finally.
            blnDBBegin = True

            ' Records are applied one at a time, in the order KousinHaihenKbn collected them;
            ' there is no batching.
            For aIntRow = 0 To PI_WriteData.Count - 1
                aUDTWriteData = PI_WriteData.Item(aIntRow)
                Select Case aUDTWriteData.KousinSiji
                    Case MstDef.defKousin.Del
                        ' The operation log is written before the delete, so an entry exists even
                        ' when the delete then fails and is rolled back.
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The delete is keyed on both the code and HAIHEN_FL; the same code under
                        ' the other flag is left alone.
                        intRtn = m_clsHaihen.FncDelete(aUDTWriteData.CD, aUDTWriteData.HAIHEN_FL, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            ' Exiting with -255 makes Finally roll back every earlier insert,
                            ' update or delete in this batch, so the master is changed all at once
                            ' or not at all.
                            Exit Function
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The whole record goes to the insert, carrying the name, user and counter
                        ' that KousinHaihenKbn filled for Add rows.
                        intRtn = m_clsHaihen.FncInsert(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' Updates also receive the whole record, so the flag, name and counter set
                        ' by the reader all reach the master class.
                        intRtn = m_clsHaihen.FncUpdate(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            'トランザクション終了
            m_clsHaihen.m_Com01.Commit()

            'End Trans
            blnDBBegin = False

            ' Set only after Commit returns; if Commit throws, the value stays -255 and blnDBBegin
            ' is still True, so Finally rolls back.
            WriteList_HaihenKbn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The message is built the same way as in KousinHaihenKbn, but here it names
            ' WriteList_HaihenKbn and is handed back through PO_ErrMsg instead of being shown.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The rollback needs two conditions: a non-zero return, which covers a failed call, an
            ' exception and a failed Commit, and a transaction that was begun; a successful run
            ' has already cleared blnDBBegin.
            If WriteList_HaihenKbn <> 0 And blnDBBegin = True Then
                'RollBack
                m_clsHaihen.m_Com01.RollBack()
                ' The flag is cleared after rolling back; it is a local variable, so nothing
                ' outside this call reads it.
                blnDBBegin = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 見積摘要マスタの内容を更新する
    ''' </summary>
    ''' <returns>0=正常終了  0以外=異常、処理中断</returns>
    ''' <remarks></remarks>
    Private Function KousinMitTekiyo() As Integer
        ' Same flow as KousinHaihenKbn for the estimate remark master, but it reads the active
        ' sheet of spdMaster, never sets HAIHEN_FL and skips the blank new row.
        Dim aIntRow As Integer                              'ループカウンタ
        ' Errors from reading the grid or from the write step collect here, and the Finally block
        ' shows them in one box.
        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim udtWriteData As MstDef.gtypBnr                  '書き込みデータ
        Dim ColWriteData As New List(Of MstDef.gtypBnr)     '書き込みデータ
        Dim intRtn As Integer                               '関数戻り地
        '   変数初期化
        KousinMitTekiyo = -255
        udtWriteData = New MstDef.gtypBnr()

        Try
            ' The rows come from whichever sheet of spdMaster is active, not from _sheet as in
            ' KousinHaihenKbn and KousinTani.
            With spdMaster.ActiveSheet
                ' Stops one row before the end while the user may add, so the blank new row there
                ' is never saved; with RowCount 5 only rows 0 to 3 are read, and with RowCount 0 or
                ' 1 the body never runs.
                For aIntRow = 0 To .RowCount - If(m_kengenAdd, 2, 1)
                    ' Initialize resets the action to Skip, so a row that matches none of the
                    ' rules below is left out of the list.
                    udtWriteData.Initialize()
                    '   ---更新指示の判断---
                    If .Cells(aIntRow, m_trkCol).Text = "" Then
                        '   マスタに未登録
                        If CBool(.Cells(aIntRow, m_delCol).Value) = False Then
                            ' An unregistered, undeleted row is added; for example a row typed
                            ' into the grid and then saved becomes one insert.
                            udtWriteData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '   マスタに登録済
                        If CBool(.Cells(aIntRow, m_delCol).Value) = True Then
                            ' Deleting a registered row sends only its code; no name, user or
                            ' counter is read for it.
                            udtWriteData.KousinSiji = MstDef.defKousin.Del
                        Else
                            ' A changed cell of 1 on a registered, undeleted row gives an update;
                            ' any other value gives Skip.
                            If CInt(.Cells(aIntRow, m_chgCol).Value) = 1 Then
                                udtWriteData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    '   ---更新指示の値代入---
                    If udtWriteData.KousinSiji <> MstDef.defKousin.Skip Then
                        ' The code comes from column 2, the same column layout as the other
                        ' MstDef.gtypBnr masters.
                        udtWriteData.CD = .Cells(aIntRow, 2).Text

                        If udtWriteData.KousinSiji = MstDef.defKousin.Add Or udtWriteData.KousinSiji = MstDef.defKousin.Upd Then
                            udtWriteData.NM = .Cells(aIntRow, 3).Text
                            udtWriteData.MNT_YMD = ""
                            udtWriteData.INPMAN = FK01.gstrInpMan
                            udtWriteData.CNTER = CInt(.Cells(aIntRow, 7).Value)
                        End If
                        ' Only Add, Del and Upd records enter the list, so its size equals the
                        ' number of rows that need a database call.
                        ColWriteData.Add(udtWriteData)
                    End If
                Next
            End With
            ' The collected list goes to the estimate remark writer, which runs all of it in one
            ' transaction.
            intRtn = MitTekiyoWriteList(ColWriteData, strErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If
            ' 0 is returned only when MitTekiyoWriteList committed or had nothing to write.
            KousinMitTekiyo = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The names of the class and method in the message come from this method's own stack
            ' frame.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' One box covers exceptions here and messages returned by MitTekiyoWriteList.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' リストの内容をマスタに反映（見積摘要マスタの更新）
    ''' </summary>
    ''' <param name="PI_WriteData">書き込みデータ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常    0以外=異常  
    ''' <para>[例外]</para>
    '''   なし
    ''' </returns>
    ''' <remarks></remarks>
    Private Function MitTekiyoWriteList(
                                    ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' Set True only once BeginTrans on m_clsMiTeki.m_Com01 returns 0.
        Dim blnDBBegin As Boolean                           'トランザクション区分
        Dim aIntRow As Integer                              '処理対象行
        Dim intRtn As Integer                               '関数戻り値
        Dim aUDTWriteData As MstDef.gtypBnr                 '書き込みデータ

        '   -----------------------------------------
        '   初期処理
        '   -----------------------------------------
        MitTekiyoWriteList = -255
        ' PO_ErrMsg is cleared first so it stays empty on every path that returns 0.
        PO_ErrMsg = ""
        '   更新データが存在しないなら終了
        If PI_WriteData Is Nothing Then
            ' A Nothing list counts as nothing to save and returns success.
            MitTekiyoWriteList = 0
            Exit Function
        End If
        ' An empty list also returns 0 before any transaction is opened.
        If PI_WriteData.Count = 0 Then
            MitTekiyoWriteList = 0
            Exit Function
        End If

        '   -----------------------------------------
        '   書き込み処理
        '   -----------------------------------------
        Try
            'トランザクション開始
            If m_clsMiTeki.m_Com01.BeginTrans <> 0 Then
                ' The message goes back to KousinMitTekiyo, which shows it; no rollback runs,
                ' because blnDBBegin is still False.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' From here on a failure rolls back through the Finally block.
            blnDBBegin = True

            ' Records run in grid row order; the first failing one stops the loop.
            For aIntRow = 0 To PI_WriteData.Count - 1
                aUDTWriteData = PI_WriteData.Item(aIntRow)
                Select Case aUDTWriteData.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' Unlike the allocation kind writer, this delete is keyed on the code
                        ' alone.
                        intRtn = m_clsMiTeki.FncDelete(aUDTWriteData.CD, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The insert receives the record built from an unregistered row, including
                        ' its name and counter.
                        intRtn = m_clsMiTeki.FncInsert(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The update uses the counter read from column 7 of the grid.
                        intRtn = m_clsMiTeki.FncUpdate(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            'トランザクション終了
            m_clsMiTeki.m_Com01.Commit()

            'End Trans
            blnDBBegin = False

            ' Set only after Commit, so an exception in Commit leaves -255 and triggers the
            ' rollback.
            MitTekiyoWriteList = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The rollback runs for any non-zero result when the transaction was open, undoing all
            ' records applied so far.
            If MitTekiyoWriteList <> 0 And blnDBBegin = True Then
                'RollBack
                m_clsMiTeki.m_Com01.RollBack()
                blnDBBegin = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' 請求明細番号マスタの内容を更新する
    ''' </summary>
    ''' <returns>0=正常終了  0以外=異常、処理中断</returns>
    ''' <remarks></remarks>
    Private Function KousinSeiqMeiBnr() As Integer
        ' Unlike the other masters, this one writes BillingDetailCategoryRecord items and never
        ' inserts or deletes.
        Dim aIntRow As Integer                              'ループカウンタ
        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim udtWriteData As BillingDetailCategoryStore.BillingDetailCategoryRecord                  '書き込みデータ
        Dim ColWriteData As New List(Of BillingDetailCategoryStore.BillingDetailCategoryRecord)     '書き込みデータ
        Dim intRtn As Integer                               '関数戻り地
        '   変数初期化
        KousinSeiqMeiBnr = -255
        ' The record is created once and reset by Initialize for each row in the loop.
        udtWriteData = New BillingDetailCategoryStore.BillingDetailCategoryRecord()

        Try
            ' This function reads the active sheet of spdMaster.
            With spdMaster.ActiveSheet
                ' Every row is read, the last one included, because this master gets no blank new
                ' row and rows are only ever updated.
                For aIntRow = 0 To .RowCount - 1
                    udtWriteData.Initialize()
                    '   ---更新指示の判断---
                    If CInt(.Cells(aIntRow, m_chgCol).Value) = 1 Then
                        udtWriteData.KousinSiji = MstDef.defKousin.Upd
                    End If

                    '   ---更新指示の値代入---
                    If udtWriteData.KousinSiji <> MstDef.defKousin.Skip Then
                        ' The category number is parsed from column 2 text; text that is not
                        ' numeric throws, the Catch shows the message, and nothing is saved.
                        udtWriteData.CategoryNo = CInt(.Cells(aIntRow, 2).Text)
                        udtWriteData.CategoryName = .Cells(aIntRow, 3).Text
                        ' The check box in column 4 becomes 1 when ticked and 0 otherwise; an
                        ' empty cell converts to False and so gives 0.
                        If CBool(.Cells(aIntRow, 4).Value) Then
                            udtWriteData.RENT_SYUKEI_FL = 1
                        Else
                            udtWriteData.RENT_SYUKEI_FL = 0
                        End If
                        ' The updated date is sent blank, as the maintenance date is for the other
                        ' masters.
                        udtWriteData.UpdatedDate = ""
                        udtWriteData.INPMAN = FK01.gstrInpMan
                        ' This master keeps its counter in column 8, one column further right than
                        ' the MstDef.gtypBnr masters.
                        udtWriteData.CNTER = CInt(.Cells(aIntRow, 8).Value)
                        ' Only changed rows reach the list, so a save with no edits passes an
                        ' empty list and returns 0.
                        ColWriteData.Add(udtWriteData)
                    End If
                Next
            End With

            ' Its message comes back through strErrMsg and is shown by the Finally block below.
            intRtn = SeiqMeiBnrWriteList(ColWriteData, strErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If
            ' Reached only when the writer returned 0, meaning it committed or had nothing to do.
            KousinSeiqMeiBnr = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The stack frame names KousinSeiqMeiBnr, the method where the exception was caught.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' No box appears when the message is empty, which is the case on every successful
            ' path.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' リストの内容をマスタに反映（請求明細番号マスタの更新）
    ''' </summary>
    ''' <param name="PI_WriteData">書き込みデータ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常    0以外=異常  
    ''' <para>[例外]</para>
    '''   なし
    ''' </returns>
    ''' <remarks></remarks>
    Private Function SeiqMeiBnrWriteList(
                                    ByRef PI_WriteData As List(Of BillingDetailCategoryStore.BillingDetailCategoryRecord), _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' Same transaction rules as WriteList_HaihenKbn, through m_clsSeiqMeiBnr.Database;
        ' only Upd records are acted on and any other KousinSiji is passed over.
        Dim blnDBBegin As Boolean                           'トランザクション区分
        ' The loop index covers positions 0 to Count - 1 of the list.
        Dim aIntRow As Integer                              '処理対象行
        Dim intRtn As Integer                               '関数戻り値
        Dim aUDTWriteData As BillingDetailCategoryStore.BillingDetailCategoryRecord                 '書き込みデータ

        '   -----------------------------------------
        '   初期処理
        '   -----------------------------------------
        SeiqMeiBnrWriteList = -255
        ' Cleared here so the caller sees a message only when this call fails.
        PO_ErrMsg = ""
        '   更新データが存在しないなら終了
        If PI_WriteData Is Nothing Then
            ' A Nothing list returns 0 before the Database object is touched.
            SeiqMeiBnrWriteList = 0
            Exit Function
        End If
        ' An empty list likewise returns 0 without opening a transaction.
        If PI_WriteData.Count = 0 Then
            SeiqMeiBnrWriteList = 0
            Exit Function
        End If

        '   -----------------------------------------
        '   書き込み処理
        '   -----------------------------------------
        Try
            'トランザクション開始
            If m_clsSeiqMeiBnr.Database.BeginTrans <> 0 Then
                ' The transaction did not start, so the Finally block leaves it alone and -255 is
                ' returned.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' From here on a non-zero result causes a rollback on m_clsSeiqMeiBnr.Database.
            blnDBBegin = True

            For aIntRow = 0 To PI_WriteData.Count - 1
                aUDTWriteData = PI_WriteData.Item(aIntRow)
                ' Only Upd is matched; because KousinSeiqMeiBnr sets nothing else, every record in
                ' the list reaches FncUpdate.
                Select Case aUDTWriteData.KousinSiji
                    Case MstDef.defKousin.Upd
                        ' The log uses the numeric CategoryNo, which is turned into text when
                        ' joined into the string.
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CategoryNo)
                        ' The whole record is passed, including the flag, name, user and counter
                        ' read from the grid.
                        intRtn = m_clsSeiqMeiBnr.FncUpdate(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            ' Leaving with -255 makes Finally undo every update already applied in
                            ' this batch.
                            Exit Function
                        End If
                End Select
            Next

            'トランザクション終了
            m_clsSeiqMeiBnr.Database.Commit()

            'End Trans
            blnDBBegin = False

            ' Set after Commit, so a Commit that throws still leads to the rollback.
            SeiqMeiBnrWriteList = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The rollback covers a failed update, an exception and a failed Commit; after success
            ' the flag is already False.
            If SeiqMeiBnrWriteList <> 0 And blnDBBegin = True Then
                'RollBack
                m_clsSeiqMeiBnr.Database.RollBack()
                blnDBBegin = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' 摘要マスタの内容を更新する
    ''' </summary>
    ''' <returns>0=正常終了  0以外=異常、処理中断</returns>
    ''' <remarks></remarks>
    Private Function KousinTekiyou() As Integer
        ' Same flow as KousinMitTekiyo, for the remark master through m_clsTekiyou.
        Dim aIntRow As Integer                              'ループカウンタ
        ' Messages from both reading and writing end up here and are shown once in the Finally
        ' block.
        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim udtWriteData As MstDef.gtypBnr                  '書き込みデータ
        Dim ColWriteData As New List(Of MstDef.gtypBnr)     '書き込みデータ
        Dim intRtn As Integer                               '関数戻り地
        '   変数初期化
        KousinTekiyou = -255
        udtWriteData = New MstDef.gtypBnr()

        Try
            ' As in KousinMitTekiyo, the rows come from the active sheet of spdMaster.
            With spdMaster.ActiveSheet
                ' The blank new row is never saved, as in KousinMitTekiyo.
                For aIntRow = 0 To .RowCount - If(m_kengenAdd, 2, 1)
                    ' Each row starts again at Skip and blank fields before the rules below run.
                    udtWriteData.Initialize()
                    '   ---更新指示の判断---
                    If .Cells(aIntRow, m_trkCol).Text = "" Then
                        '   マスタに未登録
                        If CBool(.Cells(aIntRow, m_delCol).Value) = False Then
                            ' For example, a row with no registered text and its delete box clear
                            ' becomes one insert into the remark master.
                            udtWriteData.KousinSiji = MstDef.defKousin.Add
                        End If
                    Else
                        '   マスタに登録済
                        If CBool(.Cells(aIntRow, m_delCol).Value) = True Then
                            ' A registered row marked for deletion becomes Del even if its changed
                            ' cell is also 1.
                            udtWriteData.KousinSiji = MstDef.defKousin.Del
                        Else
                            ' A changed cell of 1 gives an update; a blank cell converts to 0 and
                            ' gives Skip.
                            If CInt(.Cells(aIntRow, m_chgCol).Value) = 1 Then
                                udtWriteData.KousinSiji = MstDef.defKousin.Upd
                            End If
                        End If
                    End If

                    '   ---更新指示の値代入---
                    If udtWriteData.KousinSiji <> MstDef.defKousin.Skip Then
                        ' The code is copied for every action, since the delete and the log both
                        ' use it.
                        udtWriteData.CD = .Cells(aIntRow, 2).Text

                        If udtWriteData.KousinSiji = MstDef.defKousin.Add Or udtWriteData.KousinSiji = MstDef.defKousin.Upd Then
                            udtWriteData.NM = .Cells(aIntRow, 3).Text
                            udtWriteData.MNT_YMD = ""
                            udtWriteData.INPMAN = FK01.gstrInpMan
                            udtWriteData.CNTER = CInt(.Cells(aIntRow, 7).Value)
                        End If
                        ' Del records carry only the code; Add and Upd records also carry the
                        ' name, user and counter.
                        ColWriteData.Add(udtWriteData)
                    End If
                Next
            End With
            ' TekiyouWriteList applies the whole list in one transaction or none of it.
            intRtn = TekiyouWriteList(ColWriteData, strErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If
            ' 0 means the remark master now matches the grid, or that there was nothing to change.
            KousinTekiyou = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The class and method named in the message come from this method's own stack frame.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' リストの内容をマスタに反映（摘要マスタの更新）
    ''' </summary>
    ''' <param name="PI_WriteData">書き込みデータ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常    0以外=異常  
    ''' <para>[例外]</para>
    '''   なし
    ''' </returns>
    ''' <remarks></remarks>
    Private Function TekiyouWriteList(
                                    ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' Same transaction rules as WriteList_HaihenKbn, through m_clsTekiyou; a delete is by
        ' code alone.
        Dim blnDBBegin As Boolean                           'トランザクション区分
        Dim aIntRow As Integer                              '処理対象行
        Dim intRtn As Integer                               '関数戻り値
        Dim aUDTWriteData As MstDef.gtypBnr                 '書き込みデータ

        '   -----------------------------------------
        '   初期処理
        '   -----------------------------------------
        TekiyouWriteList = -255
        ' The message is cleared first so it is empty on every path that returns 0.
        PO_ErrMsg = ""
        '   更新データが存在しないなら終了
        If PI_WriteData Is Nothing Then
            TekiyouWriteList = 0
            Exit Function
        End If
        If PI_WriteData.Count = 0 Then
            TekiyouWriteList = 0
            Exit Function
        End If

        '   -----------------------------------------
        '   書き込み処理
        '   -----------------------------------------
        Try
            'トランザクション開始
            If m_clsTekiyou.m_Com01.BeginTrans <> 0 Then
                ' No rollback follows this failure, because blnDBBegin is still False.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' From this point a failure or exception rolls back through the Finally block.
            blnDBBegin = True

            For aIntRow = 0 To PI_WriteData.Count - 1
                aUDTWriteData = PI_WriteData.Item(aIntRow)
                Select Case aUDTWriteData.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' Only the code is passed to the delete, so the remark master is matched
                        ' on code alone.
                        intRtn = m_clsTekiyou.FncDelete(aUDTWriteData.CD, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The insert receives the name and counter that KousinTekiyou filled in
                        ' for Add rows.
                        intRtn = m_clsTekiyou.FncInsert(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The update receives the full record from a registered, changed row.
                        intRtn = m_clsTekiyou.FncUpdate(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            'トランザクション終了
            m_clsTekiyou.m_Com01.Commit()

            'End Trans
            blnDBBegin = False

            ' Set only after Commit returns normally.
            TekiyouWriteList = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The rollback runs only when something failed after BeginTrans succeeded, undoing all
            ' work from this batch.
            If TekiyouWriteList <> 0 And blnDBBegin = True Then
                'RollBack
                m_clsTekiyou.m_Com01.RollBack()
                blnDBBegin = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' 単位マスタの内容を更新する
    ''' </summary>
    ''' <returns>0=正常終了  0以外=異常、処理中断</returns>
    ''' <remarks></remarks>
    Private Function KousinTani() As Integer
        ' Same flow as KousinHaihenKbn for the unit master: it reads _sheet, but leaves out the
        ' blank new row and never sets HAIHEN_FL.
        Dim aIntRow As Integer                              'ループカウンタ
        ' Reading and writing errors are both gathered here and shown by the Finally block.
        Dim strErrMsg As String = ""                        'エラーメッセージ
        Dim udtWriteData As MstDef.gtypBnr                  '書き込みデータ
        Dim ColWriteData As New List(Of MstDef.gtypBnr)     '書き込みデータ
        Dim intRtn As Integer                               '関数戻り地
        '   変数初期化
        KousinTani = -255
        udtWriteData = New MstDef.gtypBnr()

        Try
            ' While the user may add, with RowCount 5 only rows 0 to 3 are read; the blank new row
            ' is never saved.
            For aIntRow = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)
                ' Initialize puts the action back to Skip for each row, so rows that match no rule
                ' are left out.
                udtWriteData.Initialize()
                '   ---更新指示の判断---
                If _sheet.Cells(aIntRow, m_trkCol).Text = "" Then
                    '   マスタに未登録
                    If CBool(_sheet.Cells(aIntRow, m_delCol).Value) = False Then
                        ' An unregistered, undeleted row becomes an insert into the unit master.
                        udtWriteData.KousinSiji = MstDef.defKousin.Add
                    End If
                Else
                    '   マスタに登録済
                    If CBool(_sheet.Cells(aIntRow, m_delCol).Value) = True Then
                        ' A registered row with its delete box ticked is deleted by code.
                        udtWriteData.KousinSiji = MstDef.defKousin.Del
                    Else
                        ' A changed cell of 1 gives an update; a blank cell gives 0 and the row is
                        ' skipped.
                        If CInt(_sheet.Cells(aIntRow, m_chgCol).Value) = 1 Then
                            udtWriteData.KousinSiji = MstDef.defKousin.Upd
                        End If
                    End If
                End If

                '   ---更新指示の値代入---
                If udtWriteData.KousinSiji <> MstDef.defKousin.Skip Then
                    ' Column 2 gives the unit code used for the delete, the update and the log.
                    udtWriteData.CD = _sheet.Cells(aIntRow, 2).Text

                    If udtWriteData.KousinSiji = MstDef.defKousin.Add Or udtWriteData.KousinSiji = MstDef.defKousin.Upd Then
                        udtWriteData.NM = _sheet.Cells(aIntRow, 3).Text
                        udtWriteData.MNT_YMD = ""
                        udtWriteData.INPMAN = FK01.gstrInpMan
                        ' The counter comes from column 7, with 0 when the cell is empty.
                        udtWriteData.CNTER = CInt(_sheet.Cells(aIntRow, 7).Value)
                    End If
                    ColWriteData.Add(udtWriteData)
                End If
            Next

            ' WriteList_Tani runs the whole list in one transaction on m_clsTani.m_Com01.
            intRtn = WriteList_Tani(ColWriteData, strErrMsg)
            If intRtn < 0 Then
                Exit Function
            End If
            ' Reached only after WriteList_Tani returns 0.
            KousinTani = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The message names KousinTani, taken from frame 0 of a trace built inside this
            ' method.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' リストの内容をマスタに反映（単位マスタの更新）
    ''' </summary>
    ''' <param name="PI_WriteData">書き込みデータ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常    0以外=異常  
    ''' <para>[例外]</para>
    '''   なし
    ''' </returns>
    ''' <remarks></remarks>
    Private Function WriteList_Tani( _
                                    ByRef PI_WriteData As List(Of MstDef.gtypBnr), _
                                    ByRef PO_ErrMsg As String _
                                    ) As Integer
        ' Becomes True only after BeginTrans on m_clsTani.m_Com01 succeeds.
        Dim blnDBBegin As Boolean                           'トランザクション区分
        Dim aIntRow As Integer                              '処理対象行
        Dim intRtn As Integer                               '関数戻り値
        Dim aUDTWriteData As MstDef.gtypBnr                 '書き込みデータ
        '   -----------------------------------------
        '   初期処理
        '   -----------------------------------------
        WriteList_Tani = -255
        ' Cleared so that an empty message means success to KousinTani.
        PO_ErrMsg = ""
        '   更新データが存在しないなら終了
        If PI_WriteData Is Nothing Then
            WriteList_Tani = 0
            Exit Function
        End If
        If PI_WriteData.Count = 0 Then
            WriteList_Tani = 0
            Exit Function
        End If

        '   -----------------------------------------
        '   書き込み処理
        '   -----------------------------------------
        Try
            'トランザクション開始
            If m_clsTani.m_Com01.BeginTrans <> 0 Then
                ' The transaction never opened, so -255 is returned and no rollback is attempted.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnDBBegin = True

            For aIntRow = 0 To PI_WriteData.Count - 1
                aUDTWriteData = PI_WriteData.Item(aIntRow)
                Select Case aUDTWriteData.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The unit master delete takes only the code.
                        intRtn = m_clsTani.FncDelete(aUDTWriteData.CD, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The insert receives the name, user and counter that KousinTani filled
                        ' in.
                        intRtn = m_clsTani.FncInsert(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & aUDTWriteData.CD)
                        ' The update receives the full record from a registered, changed row.
                        intRtn = m_clsTani.FncUpdate(aUDTWriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            Exit Function
                        End If
                End Select
            Next

            'トランザクション終了
            m_clsTani.m_Com01.Commit()

            'End Trans
            blnDBBegin = False

            ' Set after Commit, so a Commit that throws still leads to the rollback.
            WriteList_Tani = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' A non-zero result with the transaction open rolls back every unit master change made
            ' in this batch.
            If WriteList_Tani <> 0 And blnDBBegin = True Then
                'RollBack
                m_clsTani.m_Com01.RollBack()
                blnDBBegin = False
            End If
        End Try
    End Function

#End Region

#End Region

End Class
