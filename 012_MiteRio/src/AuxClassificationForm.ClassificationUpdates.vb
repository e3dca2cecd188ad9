' Validates and saves the rows of the spdMaster grid, read through _sheet, for several
' classification masters. Three columns give each row its state: an empty m_trkCol marks a row not
' yet stored, m_delCol marks it for deletion, and m_chgCol = 1 marks an edited stored row.
' FncErrCheckGotantou checks rows and writes nothing. Each Kousin function turns the rows into
' Add, Del or Upd records and hands the list to its matching WriteList function, which applies it
' in one transaction on that master's m_Com01. All functions return 0 on success and -255
' otherwise; the Kousin functions and the check show their own message box, while the WriteList
' functions only pass their text back.
Imports FarPoint.Win.Spread
Imports EBrdf

Partial Public Class AuxClassificationForm
    Inherits FRM_COM01_001

#Region "内部変数"
#End Region

#Region "担当者情報エラーチェック処理"
    ''' <summary>
    ''' エラーチェック 
    ''' </summary>
    ''' <returns>0:正常、0以外：異常</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckGotantou() As Integer
        Dim strErrMsg As String = ""
        Dim intSts, i As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim blnChk, blnNmChk As Boolean
        ' Holds the keys of new rows already passed in this pass, each built as strTokCd, a space
        ' and strGotanCd, so that a later new row with the same pair can be caught.
        Dim lstKey As New List(Of String)
        ' Stays -255 unless the loop finishes, so every Exit Try inside the loop returns failure.
        Dim intRet As Integer = -255

        Try
            Dim strTokCd, strGotanCd As String
            ' The blank new row at the bottom, there only while the user may add, is not checked.
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)
                blnChk = False
                blnNmChk = False
                ' Columns 2 and 4 hold the two codes; they are trimmed, so a cell of spaces counts
                ' as empty.
                strTokCd = _sheet.Cells(i, 2).Text.Trim()
                strGotanCd = _sheet.Cells(i, 4).Text.Trim()
                ' Only rows not yet stored get the code checks. CBool turns a Nothing value into
                ' False, so an untouched delete cell counts as not deleted.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    If Not CBool(_sheet.Cells(i, m_delCol).Value) Then
                        blnChk = True
                        ' Each Exit Try leaves at the first bad row, so one call reports at most
                        ' one error.
                        If strTokCd = "" Then
                            strErrMsg = "得意先ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = 2
                            Exit Try
                        End If
                        If strGotanCd = "" Then
                            strErrMsg = "先方担当者ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = 4
                            Exit Try
                        End If
                        ' A negative status is a failed lookup and ends with -255 and no message
                        ' from this method, since neither a cell position nor text is set. A
                        ' status of 0 means the pair is already stored. Any other value lets the
                        ' row go on.
                        intSts = FK02_Search_Gotantou(strTokCd, strGotanCd, False, FK02.FK02Siyokbn.SiyoAll)
                        If intSts < 0 Then
                            Exit Try
                        End If
                        If intSts = 0 Then
                            strErrMsg = "指定されたコード（得意先コード＋先方担当者コード）は既に登録されています。" & vbCrLf &
                                        "同じコードで登録する事は出来ません。" & vbCrLf & vbCrLf &
                                        "画面に同じコード（得意先コード＋先方担当者コード）の先方担当者が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                                        "再度検索してください。"
                            intErrRow = i
                            ' The cursor goes to m_cdCol, not to column 2 or 4, both here and for
                            ' the in-grid duplicate below.
                            intErrCol = m_cdCol
                            Exit Try
                        End If
                        ' Only earlier new rows are in lstKey, so the later of two equal rows is
                        ' the one flagged. Example: rows 3 and 7 both hold 100 and 5; row 3 adds
                        ' "100 5", and row 7 finds it and is reported.
                        If lstKey.IndexOf(strTokCd & " " & strGotanCd) <> -1 Then
                            strErrMsg = "指定されたコードの前に同じコード（得意先コードと先方担当者コードの組み合わせ）が指定されています。" & vbCrLf &
                                        "同じｺｰﾄﾞで登録する事は出来ません。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Try
                        End If
                        lstKey.Add(strTokCd & " " & strGotanCd)
                    End If
                ElseIf Not CBool(_sheet.Cells(i, m_delCol).Value) AndAlso CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                    blnChk = True
                End If
                ' Deleted rows and unchanged stored rows never reach the name check.
                If (blnChk Or blnNmChk) AndAlso _sheet.Cells(i, m_nmCol).Text = "" Then
                    strErrMsg = "先方担当者名を入力して下さい。"
                    intErrRow = i
                    intErrCol = m_nmCol
                    Exit Try
                End If
            Next

            ' Reached only when every row passed.
            intRet = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' method after the exception text. No cell position is set, so only the plain message
            ' box below shows it.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            ' When a cell position was set, the form is enabled again, spdMaster gets focus and
            ' ShowEditor is called on the failing cell before the message shows. Clearing
            ' strErrMsg then keeps the block below from showing the same text a second time.
            If Not (intErrRow = -1) And Not (intErrCol = -1) Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            ' Text reaches this point only from the exception path.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function
#End Region

    ''' <summary>
    ''' Turns grid rows into change records and saves them through WriteList_TokskBnr. It returns 0
    ''' only when the write succeeded or there was nothing to write.
    ''' </summary>
    Private Function KousinTokskBnr() As Integer
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim lstBnr As New List(Of MstDef.gtypBnr)
        ' One value, reused for every row and passed through Initialize at the top of each pass.
        Dim typBnr As MstDef.gtypBnr = Nothing
        Dim intRet As Integer = -255

        Try
            ' The blank new row at the bottom, there only while the user may add, is not saved.
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)
                typBnr.Initialize()
                ' New and not deleted gives Add. New and deleted gives nothing, since the row was
                ' never stored. Stored and deleted gives Del. Stored, not deleted and m_chgCol = 1
                ' gives Upd. Any other stored row is left out.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    If Not CBool(_sheet.Cells(i, m_delCol).Value) Then
                        typBnr.KousinSiji = MstDef.defKousin.Add
                    End If
                ElseIf CBool(_sheet.Cells(i, m_delCol).Value) Then
                    typBnr.KousinSiji = MstDef.defKousin.Del
                ElseIf CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                    typBnr.KousinSiji = MstDef.defKousin.Upd
                End If
                ' A KousinSiji of 0 is treated as no action, so the row adds no record.
                If typBnr.KousinSiji <> 0 Then
                    typBnr.CD = _sheet.Cells(i, 2).Text
                    ' Del records carry only CD. Add and Upd also take the name from column 3, the
                    ' counter from column 7 and FK01.gstrInpMan, with MNT_YMD empty. A Nothing
                    ' counter converts to 0; text that CInt cannot convert throws and lands in the
                    ' Catch, so nothing is written.
                    If typBnr.KousinSiji = MstDef.defKousin.Add Or typBnr.KousinSiji = MstDef.defKousin.Upd Then
                        typBnr.NM = _sheet.Cells(i, 3).Text
                        typBnr.MNT_YMD = ""
                        typBnr.INPMAN = FK01.gstrInpMan
                        typBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If
                    lstBnr.Add(typBnr)
                End If
            Next

            ' The write function leaves its failure text in strErrMsg for the Finally block to
            ' show. Records reach it in grid row order, so Add, Upd and Del are interleaved rather
            ' than grouped.
            If WriteList_TokskBnr(lstBnr, strErrMsg) < 0 Then
                Exit Try
            End If

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Applies the records in list order inside one transaction on m_clsTokskBnr.m_Com01 and
    ''' commits only when every call returned 0.
    ''' </summary>
    Private Function WriteList_TokskBnr(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim blnTrans As Boolean = False
        Dim i, intSts As Integer
        Dim typBnr As MstDef.gtypBnr
        Dim intRet As Integer = -255

        Try
            ' Cleared first, so a success leaves the caller's text empty.
            PO_ErrMsg = ""
            ' A Nothing or empty list counts as success, and no transaction is opened.
            If PI_WriteData Is Nothing Then
                intRet = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intRet = 0
                Exit Try
            End If

            If m_clsTokskBnr.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after BeginTrans returned 0, so the Finally block rolls back only a
            ' transaction that was opened.
            blnTrans = True

            For i = 0 To PI_WriteData.Count - 1
                typBnr = PI_WriteData(i)
                Select Case typBnr.KousinSiji
                    Case MstDef.defKousin.Del
                        ' The operation log line, which includes the master name from
                        ' ReturnTaisyoName, is written before the call, so it is written even when
                        ' that call then fails.
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsTokskBnr.FncDelete(typBnr.CD, False, PO_ErrMsg)
                        ' A nonzero status stops at this record with intRet still -255 and
                        ' blnTrans True, so the Finally block rolls back the earlier records as
                        ' well. Example: for a list of Upd, Del, Add, a failed Del means the Add
                        ' is never tried and the Upd is rolled back.
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsTokskBnr.FncInsert(typBnr, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsTokskBnr.FncUpdate(typBnr, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            ' blnTrans is cleared only after Commit returns. If Commit throws, blnTrans is still
            ' True and intRet is -255, so the Finally block calls RollBack.
            m_clsTokskBnr.m_Com01.Commit()
            blnTrans = False

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If intRet <> 0 And blnTrans Then
                m_clsTokskBnr.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Builds records for m_clsSirskBnr with the same row-to-action rules and fields as
    ''' KousinTokskBnr, and saves them through WriteList_SirskBnr.
    ''' </summary>
    Private Function KousinSirskBnr() As Integer
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim lstBnr As New List(Of MstDef.gtypBnr)
        Dim typBnr As MstDef.gtypBnr = Nothing
        Dim intRet As Integer = -255

        Try
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)
                typBnr.Initialize()
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    If Not CBool(_sheet.Cells(i, m_delCol).Value) Then
                        typBnr.KousinSiji = MstDef.defKousin.Add
                    End If
                ElseIf CBool(_sheet.Cells(i, m_delCol).Value) Then
                    typBnr.KousinSiji = MstDef.defKousin.Del
                ElseIf CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                    typBnr.KousinSiji = MstDef.defKousin.Upd
                End If
                If typBnr.KousinSiji <> 0 Then
                    typBnr.CD = _sheet.Cells(i, 2).Text
                    If typBnr.KousinSiji = MstDef.defKousin.Add Or typBnr.KousinSiji = MstDef.defKousin.Upd Then
                        typBnr.NM = _sheet.Cells(i, 3).Text
                        typBnr.MNT_YMD = ""
                        typBnr.INPMAN = FK01.gstrInpMan
                        ' As in the other masters, a counter that CInt cannot convert ends in the
                        ' Catch before anything is written.
                        typBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If
                    lstBnr.Add(typBnr)
                End If
            Next

            If WriteList_SirskBnr(lstBnr, strErrMsg) < 0 Then
                Exit Try
            End If

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Follows the same transaction rules as WriteList_TokskBnr on m_clsSirskBnr.m_Com01: nothing
    ''' opened for an empty list, stop at the first nonzero status, and roll back unless the commit
    ''' was reached.
    ''' </summary>
    Private Function WriteList_SirskBnr(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim blnTrans As Boolean = False
        Dim i, intSts As Integer
        Dim typBnr As MstDef.gtypBnr
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                intRet = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intRet = 0
                Exit Try
            End If

            If m_clsSirskBnr.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            For i = 0 To PI_WriteData.Count - 1
                typBnr = PI_WriteData(i)
                Select Case typBnr.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        ' FncDelete gets only the code, since Del records carry nothing else.
                        intSts = m_clsSirskBnr.FncDelete(typBnr.CD, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsSirskBnr.FncInsert(typBnr, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsSirskBnr.FncUpdate(typBnr, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            m_clsSirskBnr.m_Com01.Commit()
            blnTrans = False

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If intRet <> 0 And blnTrans Then
                m_clsSirskBnr.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Builds records with the same row rules, but each record also carries PI_Kbn, and the list
    ''' goes to WriteList_HinBnr with the same PI_Kbn.
    ''' </summary>
    Private Function KousinHinBnr(ByVal PI_Kbn As String) As Integer
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim lstBnr As New List(Of MstDef.gtypBnr)
        Dim typBnr As MstDef.gtypBnr = Nothing
        Dim intRet As Integer = -255

        Try
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)
                typBnr.Initialize()
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    If Not CBool(_sheet.Cells(i, m_delCol).Value) Then
                        typBnr.KousinSiji = MstDef.defKousin.Add
                    End If
                ElseIf CBool(_sheet.Cells(i, m_delCol).Value) Then
                    typBnr.KousinSiji = MstDef.defKousin.Del
                ElseIf CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                    typBnr.KousinSiji = MstDef.defKousin.Upd
                End If
                If typBnr.KousinSiji <> 0 Then
                    ' KBN is set before the Add and Upd fields, so Del records carry it too.
                    typBnr.KBN = PI_Kbn
                    typBnr.CD = _sheet.Cells(i, 2).Text
                    If typBnr.KousinSiji = MstDef.defKousin.Add Or typBnr.KousinSiji = MstDef.defKousin.Upd Then
                        typBnr.NM = _sheet.Cells(i, 3).Text
                        typBnr.MNT_YMD = ""
                        typBnr.INPMAN = FK01.gstrInpMan
                        typBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If
                    lstBnr.Add(typBnr)
                End If
            Next

            If WriteList_HinBnr(PI_Kbn, lstBnr, strErrMsg) < 0 Then
                Exit Try
            End If

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Applies the records on m_clsHinBnr.m_Com01 in one transaction. Each call also gets the
    ''' trimmed txtHinBnrCd1 and txtHinBnrCd2 text, read from the form at the moment of the call, so
    ''' every record in one save uses the values those boxes hold then.
    ''' </summary>
    Private Function WriteList_HinBnr(ByVal PI_Kbn As String, ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim blnTrans As Boolean = False
        Dim i, intSts As Integer
        Dim typBnr As MstDef.gtypBnr
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                intRet = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intRet = 0
                Exit Try
            End If

            If m_clsHinBnr.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            For i = 0 To PI_WriteData.Count - 1
                typBnr = PI_WriteData(i)
                Select Case typBnr.KousinSiji
                    Case MstDef.defKousin.Del
                        ' This log line also records both box codes, so it matches the key the
                        ' call below uses.
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD & ", 品分類１コード：" & Trim(txtHinBnrCd1.Text) & ", 品分類２コード：" & Trim(txtHinBnrCd2.Text))
                        ' Delete gets PI_Kbn and the code as separate values. Insert and Update
                        ' get the record itself, whose KBN KousinHinBnr set to the same PI_Kbn.
                        intSts = m_clsHinBnr.FncDelete(PI_Kbn, typBnr.CD, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD & ", 品分類１コード：" & Trim(txtHinBnrCd1.Text) & ", 品分類２コード：" & Trim(txtHinBnrCd2.Text))
                        intSts = m_clsHinBnr.FncInsert(typBnr, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD & ", 品分類１コード：" & Trim(txtHinBnrCd1.Text) & ", 品分類２コード：" & Trim(txtHinBnrCd2.Text))
                        intSts = m_clsHinBnr.FncUpdate(typBnr, Trim(txtHinBnrCd1.Text), Trim(txtHinBnrCd2.Text), False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            m_clsHinBnr.m_Com01.Commit()
            blnTrans = False

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            ' Rolls back when the loop stopped or threw after the transaction opened.
            If intRet <> 0 And blnTrans Then
                m_clsHinBnr.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Builds records for m_clsSeibiBnr with the same row-to-action rules and fields as
    ''' KousinTokskBnr, and saves them through WriteList_SeibiBnr.
    ''' </summary>
    Private Function KousinSeibiBnr() As Integer
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim lstBnr As New List(Of MstDef.gtypBnr)
        Dim typBnr As MstDef.gtypBnr = Nothing
        Dim intRet As Integer = -255

        Try
            For i = 0 To _sheet.RowCount - If(m_kengenAdd, 2, 1)
                typBnr.Initialize()
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    If Not CBool(_sheet.Cells(i, m_delCol).Value) Then
                        typBnr.KousinSiji = MstDef.defKousin.Add
                    End If
                ElseIf CBool(_sheet.Cells(i, m_delCol).Value) Then
                    typBnr.KousinSiji = MstDef.defKousin.Del
                ElseIf CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                    typBnr.KousinSiji = MstDef.defKousin.Upd
                End If
                If typBnr.KousinSiji <> 0 Then
                    typBnr.CD = _sheet.Cells(i, 2).Text
                    If typBnr.KousinSiji = MstDef.defKousin.Add Or typBnr.KousinSiji = MstDef.defKousin.Upd Then
                        typBnr.NM = _sheet.Cells(i, 3).Text
                        typBnr.MNT_YMD = ""
                        typBnr.INPMAN = FK01.gstrInpMan
                        typBnr.CNTER = CInt(_sheet.Cells(i, 7).Value)
                    End If
                    lstBnr.Add(typBnr)
                End If
            Next

            ' A failure here leaves its text in strErrMsg, which the Finally block shows.
            If WriteList_SeibiBnr(lstBnr, strErrMsg) < 0 Then
                Exit Try
            End If

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Follows the same transaction rules as WriteList_TokskBnr, here on m_clsSeibiBnr.m_Com01.
    ''' </summary>
    Private Function WriteList_SeibiBnr(ByRef PI_WriteData As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim blnTrans As Boolean = False
        Dim i, intSts As Integer
        Dim typBnr As MstDef.gtypBnr
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                intRet = 0
                Exit Try
            End If
            If PI_WriteData.Count = 0 Then
                intRet = 0
                Exit Try
            End If

            If m_clsSeibiBnr.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrans = True

            For i = 0 To PI_WriteData.Count - 1
                typBnr = PI_WriteData(i)
                Select Case typBnr.KousinSiji
                    Case MstDef.defKousin.Del
                        FK01.FK01_WriteOpeLog("登録", "削除, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsSeibiBnr.FncDelete(typBnr.CD, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Add
                        FK01.FK01_WriteOpeLog("登録", "追加, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsSeibiBnr.FncInsert(typBnr, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                    Case MstDef.defKousin.Upd
                        FK01.FK01_WriteOpeLog("登録", "更新, 対象分類マスタ名: " & ReturnTaisyoName() & ", コード：" & typBnr.CD)
                        intSts = m_clsSeibiBnr.FncUpdate(typBnr, False, PO_ErrMsg)
                        If intSts <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            ' The commit is reached only when every record returned 0; blnTrans is cleared right
            ' after it so that the Finally block does not roll back.
            m_clsSeibiBnr.m_Com01.Commit()
            blnTrans = False

            intRet = 0
            Exit Try

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Exit Try
        Finally
            If intRet <> 0 And blnTrans Then
                m_clsSeibiBnr.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

        Return intRet
    End Function

End Class
