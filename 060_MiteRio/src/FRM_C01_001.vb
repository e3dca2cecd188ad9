''' <summary>
''' Creates a new company's data. On load, the form registers this program and its window handle as
''' active, and warns if that fails. On F10 it checks the company code, company name and a closing
''' month of 1–12, then stores the derived values in the module's shared fields. It then inserts the
''' M02_KAISYA row and runs the default-master steps while a progress dialog is shown.
''' </summary>
Public Class FRM_C01_001

    Private Sub FRM_C01_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Protected Overrides Sub SubF10Syori()
        Dim msg As String = ""
        If txtKaisyaCd.Text.Trim = "" OrElse txtKaisyaNm.Text.Trim = "" Then
            MessageBox.Show("会社コードと会社名を入力してください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
        End If
        ' OrElse stops at the first failing test, so CInt never sees text that is not numeric.
        If Not IsNumeric(txtKessanMd.Text) OrElse CInt(txtKessanMd.Text) < 1 OrElse CInt(txtKessanMd.Text) > 12 Then
            MessageBox.Show("決算月を1～12で入力してください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
        End If
        m_NewKaisyaCd = txtKaisyaCd.Text.Trim
        ' Closing month 3 is stored as "0399".
        m_NewKessanMd99 = CInt(txtKessanMd.Text).ToString("00") & "99"
        ' The digits are read from the text shown: under Mono a number typed in the box does not reach Value.
        m_TankaSyosuDisp = CStr(CInt(Val(numTanka.Text))) : m_SurSyosuDisp = CStr(CInt(Val(numSur.Text))) : m_JurSyosuDisp = CStr(CInt(Val(numJur.Text)))
        m_frmSyori = New FRM_COM09_001(Me, True, {"マスタ複写中"})
        Try
            If gcnnMain.RunSqlPrm("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM) VALUES (@CD, @NM, @NM)", 0, "@CD", m_NewKaisyaCd, "@NM", txtKaisyaNm.Text.Trim) <> Com01Err.Ok Then
                msg = "会社の登録に失敗しました。" & vbNewLine & gcnnMain.ErrorMessage
            ElseIf GetDefMstCd(msg) = 0 AndAlso FncMakeDefaultData(msg, 0) = 0 Then
                msg = "会社データを作成しました。"
            End If
        Finally
            ' Runs even if a step throws, so the progress dialog is always closed.
            m_frmSyori.Close() : m_frmSyori = Nothing
        End Try
        MessageBox.Show(msg, C_MSGBOX_TITLE)
    End Sub

End Class
