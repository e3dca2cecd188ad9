' Backs the car rental entry screen: staff-code checks, buttons that copy values into fields, the
' function-key actions, and print preview. The two staff-code Validating handlers look up the
' typed code through FK02. On a match they show the code and name; otherwise they clear both. The
' copy buttons compare the old and new values before writing, and call ChangeKosinBtnStateToCanUse
' only when something changes. F10 treats an enabled btnF5 as unsaved edits. With none pending, it
' previews up to three reports, switching the default printer for each one and restoring it at the
' end.
Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    '定数

    '変数

    '対象レコードを設定する

    '===== add start 20240326 =====
    '印刷単位シートのエクセルファイル
    '===== add end 20240326 =====


    Private Sub txtKasiNinTanCdOut_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKasiNinTanCdOut.Validating


        If txtKasiNinTanCdOut.Modified = True Then
            If txtKasiNinTanCdOut.Text <> "" Then
                ' A return of 0 means the code was found, and the record is then read from
                ' FK02.gusrFK02_Tanto. The box is rewritten with the stored TAN_CD rather than the
                ' typed text.
                If FK02.FK02_Search_Tanto(txtKasiNinTanCdOut.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        txtKasiNinTanCdOut.Text = .TAN_CD
                        lblKasiNinTanNmOut.Text = .TAN_NM
                    End With
                Else
                    '区分値無し
                    m_Tanto.Initialize()
                    ' A code that is not found clears both the code and the name. e.Cancel is not
                    ' set, so focus can still leave the field.
                    txtKasiNinTanCdOut.Text = ""
                    lblKasiNinTanNmOut.Text = ""
                End If
            Else
                ' Blank input is handled the same way as a code that is not found.
                m_Tanto.Initialize()
                txtKasiNinTanCdOut.Text = ""
                lblKasiNinTanNmOut.Text = ""
            End If
            txtKasiNinTanCdOut.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Works like the Out handler but fills the In fields; both handlers write to m_Tanto, so it
    ''' holds whichever staff code was validated last.
    ''' </summary>
    Private Sub txtKasiNinTanCdIn_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKasiNinTanCdIn.Validating


        If txtKasiNinTanCdIn.Modified = True Then
            If txtKasiNinTanCdIn.Text <> "" Then
                If FK02.FK02_Search_Tanto(txtKasiNinTanCdIn.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        txtKasiNinTanCdIn.Text = .TAN_CD
                        lblKasiNinTanNmIn.Text = .TAN_NM
                    End With
                Else
                    '区分値無し
                    m_Tanto.Initialize()
                    txtKasiNinTanCdIn.Text = ""
                    lblKasiNinTanNmIn.Text = ""
                End If
            Else
                m_Tanto.Initialize()
                txtKasiNinTanCdIn.Text = ""
                lblKasiNinTanNmIn.Text = ""
            End If
            txtKasiNinTanCdIn.Modified = False
        End If

    End Sub

#Region "ﾎﾞﾀﾝｸﾘｯｸ"

    '設定
    Private Sub btnSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strErrMsg As String = ""
        Dim frm As CarRentalSettingsForm = Nothing

        Try

            ' The settings dialog is modal, so focus returns to txtDataNo only after it closes.
            frm = New CarRentalSettingsForm()

            frm.ShowDialog(Me)

            txtDataNo.Focus()

        Catch oExcept As System.Exception
            ' Frame 0 of a trace taken here is this method, so the message names this form's type
            ' and method; it is shown in Finally.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '終了処理
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The dialog is disposed in Finally, so it is released even if ShowDialog throws.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

#Region "処理ボタン"

    'SubF5Syori処理（新規追加/修正の場合処理を実行）
    Protected Overrides Sub SubF5Syori()

        ' Only the *_2 modes save anything; in any other m_Mode value F5 does nothing.
        Select Case m_Mode
            Case MyMode.Add_2
                SubDataInsert()

            Case MyMode.Edit_2
                SubDataUpdate()

            Case MyMode.Delete_2
                SubDataDelete()

        End Select

    End Sub

    'SubF6Syori処理
    Protected Overrides Sub SubF6Syori()

        '********************************************************************************
        '追加/修正/削除処理を終了し、処理前の数値に戻して処理実行前の画面に戻る
        '********************************************************************************
        SubModeInit()

    End Sub

    'SubF7Syori処理（追加）
    Protected Overrides Sub SubF7Syori()

        '********************************************************************************
        '追加処理を行う
        '********************************************************************************
        EnterAddMode()

    End Sub

    'SubF8Syori処理（修正）
    Protected Overrides Sub SubF8Syori()

        '********************************************************************************
        '修正処理を行う
        '********************************************************************************
        EnterEditMode(MyMode.Edit_1)

    End Sub

    'SubF9Syori処理（削除）
    Protected Overrides Sub SubF9Syori()

        '********************************************************************************
        '削除処理を行う
        '********************************************************************************
        EnterEditMode(MyMode.Delete_1)

    End Sub

    'SubF10Syori処理（印刷）
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""

        Try
            ' m_bPrintFl stays True for the whole F10 action, including a save started from here,
            ' and Finally clears it even after an error.
            m_bPrintFl = True

            ' An enabled btnF5 is taken to mean there are unsaved edits. Yes saves without
            ' previewing, and No does neither, so preview runs only when nothing is pending.
            If btnF5.Enabled = True Then
                If MessageBox.Show("データが変更されています。更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    SubF5Syori()
                End If
            Else
                SubShowPreview()
            End If


        Catch oExcept As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            m_bPrintFl = False

            '終了処理
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    'SubF11Syori処理
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#End Region

#Region "サブルーチン"

    '①貸渡入力
    Private Sub btnCopyKariuke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyKariuke.Click

        ' Comparing before copying enables the update button only on a real change; if all three
        ' pairs already match, the button state is left alone.
        If (txtKariNm.Text <> txtUntenNm.Text Or txtKariTel.Text <> txtUntenTel.Text Or txtKariAdr.Text <> txtUntenAdr.Text) Then
            ChangeKosinBtnStateToCanUse()
        End If

        txtUntenNm.Text = txtKariNm.Text
        txtUntenTel.Text = txtKariTel.Text
        txtUntenAdr.Text = txtKariAdr.Text

        Me.ActiveControl = txtUntenNm
        txtUntenNm.Focus()

    End Sub

    '②貸渡入力
    Private Sub btnPutToksk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPutToksk.Click

        Dim strErrMsg As String = ""

        Try
            ' If the record has no customer code there is nothing to fetch; Exit Try still runs
            ' Finally, so focus still moves to txtKariNm.
            If (m_TargetJyu.TOKSK_CD = "") Then
                Exit Try
            End If
            ' A code that is not found leaves the three fields unchanged and shows no message.
            If (FK02.FK02_Search_Toksk(m_TargetJyu.TOKSK_CD, False, FK02.FK02Siyokbn.SiyoOn, "") = 0) Then
                m_Toksk = FK02.gusrFK02_Toksk
                With m_Toksk
                    If (txtKariNm.Text <> .TOKSK_NM1 Or txtKariTel.Text <> .TOKSK_TELNO Or txtKariAdr.Text <> .TOKSK_ADR1) Then
                        ChangeKosinBtnStateToCanUse()
                    End If
                    '仮受・名称１
                    txtKariNm.Text = .TOKSK_NM1
                    '仮受・電話番号
                    txtKariTel.Text = .TOKSK_TELNO
                    '仮受・住所１
                    txtKariAdr.Text = .TOKSK_ADR1
                End With
            End If

        Catch oExcept As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.ActiveControl = txtKariNm
            txtKariNm.Focus()
            '終了処理
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    '③貸渡入力
    Private Sub btnPutKasiwatasi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPutKasiwatasi.Click

        Dim strErrMsg As String = ""
        Dim blnModified As Boolean = False

        Try

            If (txtKasiKikanFrYmd.Text <> m_TargetJyu.START_YMD Or txtKasiKikanToYmd.Text <> m_TargetJyu.HENK_YMD) Then
                blnModified = True
            End If
            '貸渡期間From
            txtKasiKikanFrYmd.Text = m_TargetJyu.START_YMD

            '貸渡期間To
            txtKasiKikanToYmd.Text = m_TargetJyu.HENK_YMD

            ' Item and management-number fields are touched only when the record carries an
            ' HIN_CD.
            If m_TargetJyu.HIN_CD <> "" Then
                Dim gusrSearchCondHin As FK02.gtypSearchCondHin
                gusrSearchCondHin = New FK02.gtypSearchCondHin()
                If (FK02.FK02_Search_Hin(m_TargetJyu.HIN_CD, False, gusrSearchCondHin, FK02.FK02Siyokbn.SiyoOn) = 0) Then
                    With FK02.gusrFK02_Hin
                        If (txtKasiHinCd.Text <> .HIN_CD) Then
                            blnModified = True
                        End If
                        txtKasiHinCd.Text = .HIN_CD

                        ' The combo is reloaded only if it is empty or its DataTable has no row
                        ' for this item. Single quotes are doubled for the Select filter, so O'B
                        ' becomes 'O''B'. The reload uses the start date that was just written
                        ' above.
                        If cboKanriNo.Items.Count = 0 OrElse
                            (CType(cboKanriNo.DataSource, DataTable)).Select("HIN_CD ='" & Replace(.HIN_CD, "'", "''") & "'", "").Length = 0 Then
                            FK04.FK04_SetCombo_KanriNo(.HIN_CD, txtKasiKikanFrYmd.Text, cboKanriNo, Nothing)
                        End If


                        ' Rows.Find looks up the primary key of the combo's DataTable. A KIKAKU
                        ' that is not in the list blanks the combo text instead of keeping a stale
                        ' value.
                        If CType(cboKanriNo.DataSource, DataTable).Rows.Find(m_TargetJyu.KIKAKU) Is Nothing Then
                            cboKanriNo.Text = ""
                        Else
                            cboKanriNo.Text = m_TargetJyu.KIKAKU
                        End If
                        ' The handler is called directly so the fields that depend on the
                        ' selection update just as they would after a user choice.
                        cboKanriNo_SelectedIndexChanged(cboKanriNo, Nothing)

                    End With
                End If
            End If

            If blnModified Then ChangeKosinBtnStateToCanUse()


        Catch oExcept As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.ActiveControl = txtKasiKikanFrYmd
            txtKasiKikanFrYmd.Focus()
            '終了処理
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub btnPutOutYmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPutOutYmd.Click

        ' Follows the same compare-then-copy pattern, taking the start date as the usage-out date.
        If (txtSiyoOutYmd.Text <> m_TargetJyu.START_YMD) Then
            ChangeKosinBtnStateToCanUse()
        End If

        txtSiyoOutYmd.Text = m_TargetJyu.START_YMD

        Me.ActiveControl = txtSiyoOutYmd
        txtSiyoOutYmd.Focus()

    End Sub

#End Region

#Region "印刷"
    'プレビュー処理
    Private Sub SubShowPreview()

        Dim strErrMsg As String = ""
        ' Index 0 to 2 lines up with strDocNm and m_chkInsatuOn; an empty printer name means that
        ' report is skipped.
        Dim strPrinterNm() As String = {"", "", ""}
        Dim strDocNm() As String = {C_XLS_SHEET_NM_KASIWATASISYOU, C_XLS_SHEET_NM_RYOSYU, C_XLS_SHEET_NM_KASIWATASIBO}

        Try
            ' The form is disabled during printing and re-enabled in Finally, whatever the
            ' outcome.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A nonzero return means the Excel template is missing from FK01.gstrXlsDirNm, and
            ' nothing is printed.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' When no printer can be found, CheckZenkaiPritner shows its own message and leaves
            ' strErrMsg empty, so Finally shows no second box.
            If CheckZenkaiPritner(strPrinterNm, strErrMsg) < 0 Then
                Exit Try
            End If

            If strPrinterNm(0) = "" And strPrinterNm(1) = "" And strPrinterNm(2) = "" Then
                strErrMsg = "印刷設定が１つも指定されていません。出力する帳票の印刷設定をチェックONにしてください"
                Exit Try
            End If


            For i As Integer = 0 To 2

                ' Jumping to NEXT_i works as Continue For for reports that are not checked.
                If strPrinterNm(i) = "" Then GoTo NEXT_i

                '操作ログの出力
                FK01.FK01_WriteOpeLog("プレビュー", "伝票番号: " & txtDataNo.Text.Trim() & ", " & strDocNm(i))

                ' The current sheet name is used for the preview title, the temp file path and the
                ' document lookup below.
                m_nowDocNm = strDocNm(i)

                '規定のプリンタを印刷設定のものに変更
                FK01.FK01_SetDefaultPrinter(strPrinterNm(i))

                'エクセル印刷処理
                If PrintData(strErrMsg) < 0 Then
                    ' A PrintData failure stops the remaining reports; previews already shown stay
                    ' done.
                    Exit Try
                End If

                ' プレビューの表示
                Dim frm As New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm & "\" & m_nowDocNm, strPrinterNm(i), True)
                ' The previewed document is taken from XlsxReport1 by sheet name.
                frm.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                frm.ShowDialog(Me)
                frm.Dispose()

NEXT_i:
            Next

        Catch oExcept As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The user's default printer is restored in Finally, so an error or early exit does
            ' not leave a report printer as the default.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Fills PO_PrinterNm with one printer per checked report and returns 0 on success or -255 on
    ''' failure. PO_ErrMsg is set only when an exception occurs.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try

            For i As Integer = 0 To 2

                ' Each slot is cleared first, so a report that is not checked ends with an empty
                ' name.
                PO_PrinterNm(i) = ""

                Dim strPrinterNmExcel As String = ""
                Dim strPrinterNm As String = ""

                If m_chkInsatuOn(i).Checked = True Then

                    Dim blnChgPrinterFlg As Boolean = False
                    ' Each report's saved printer is read from the program ini file, under this
                    ' form's name and a per-slot key.
                    Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_Main.m_iniKeyPrinterNm(i), strPrinterNm)

                    Dim intCheckWanPrinterRtn As String = ""
                    ' The check returns a printer name, empty when none is usable. In that case
                    ' the strPrinterNmExcel output is used: if the saved printer fails and that
                    ' output is "X", the slot gets "X". If both are empty, printing stops.
                    intCheckWanPrinterRtn = Com02.Com02_CheckWanPrinter(strPrinterNm, strPrinterNmExcel, blnChgPrinterFlg)
                    If intCheckWanPrinterRtn = "" Then
                        intCheckWanPrinterRtn = strPrinterNmExcel
                        If intCheckWanPrinterRtn = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_GAMEN_NAME, MessageBoxButtons.OK)
                            Return intRtn
                        End If
                    End If

                    PO_PrinterNm(i) = intCheckWanPrinterRtn

                End If
            Next

            ' The result becomes 0 only after every slot passes; an early Return or an exception
            ' keeps -255.
            intRtn = 0

        Catch oExcept As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRtn
    End Function


#End Region

End Class
