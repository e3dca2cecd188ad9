''' <summary>
''' Runs the payment closing for the chosen payees. The constructor lists suppliers whose code
''' equals their payee code, and loading registers the window as the active program. F5 first checks
''' three things: the closing date has 8 characters and forms a valid date, at least one payee is
''' checked, and the user confirms. It then deletes this terminal's rows from WLS10_SIHA_SIME_2 and
''' inserts one per checked payee, all before BeginTrans. Next it creates CLS_D31_Sir, resets the
''' step number, shows a four-step progress form, and calls MakeSir_FromUri with the closing date
''' and server time inside a transaction. RTN_OK commits and reports completion plus any warnings;
''' any other result rolls back and shows the returned message, if there is one.
''' </summary>
Public Class FRM_LS10_001
    Private Sub FRM_LS10_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        'アクティブPG更新
        If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Text = lblFrmTitle.Text
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm("SELECT SIRSK_CD, SIRSK_RM FROM M42_SIRSK WHERE KAISYA_CD = @KAISYA_CD AND SIRSK_CD = SIHSK_CD ORDER BY SIRSK_CD", ds, "@KAISYA_CD", gstrKaiCd) = Com01Err.Ok Then
            For Each dr As DataRow In ds.Tables(0).Rows
                lvwSihsk.Items.Add(New ListViewItem({dr("SIRSK_CD").ToString.Trim, dr("SIRSK_RM").ToString.Trim}))
            Next
        End If
    End Sub

    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = "", strWrn As String = "", n As Integer
        If txtSimeYmd.Text.Trim.Length <> 8 OrElse Not IsDate(Com06_DayFmt(txtSimeYmd.Text.Trim)) Then
            Me.ActiveControl = txtSimeYmd
            MessageBox.Show("今回締日を入力してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If lvwSihsk.CheckedItems.Count = 0 Then
            MessageBox.Show("支払先を選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If MessageBox.Show("支払締切処理を実行してもよろしいですか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        gcnnMain.RunSqlPrm("DELETE FROM WLS10_SIHA_SIME_2 WHERE KAISYA_CD = @KAISYA_CD AND TANID = @TANID", n, "@KAISYA_CD", gstrKaiCd, "@TANID", gstrTanmatu)
        For Each itm As ListViewItem In lvwSihsk.CheckedItems
            gcnnMain.RunSqlPrm("INSERT INTO WLS10_SIHA_SIME_2 (KAISYA_CD, DATA_FL, SIHSK_CD, TANID) VALUES (@KAISYA_CD, 1, @SIHSK_CD, @TANID)", n, "@KAISYA_CD", gstrKaiCd, "@SIHSK_CD", itm.Text, "@TANID", gstrTanmatu)
        Next
        m_clsSir = New CLS_D31_Sir(gcnnMain)
        m_SyoriStepNo = 0
        m_frmSyori = New FRM_COM09_001(Me, True, "レンタル分作成", "レンタル分登録", "販売分作成", "販売分登録")
        m_frmSyori.Show()
        gcnnMain.BeginTrans()
        If MakeSir_FromUri(txtSimeYmd.Text.Trim, gcnnMain.GetSvrTime(False), strWrn, strMsg) = RTN_OK Then
            gcnnMain.Commit()
            strMsg = "支払締切処理が終了しました" & If(strWrn <> "", vbCrLf & strWrn, "")
        Else
            gcnnMain.RollBack()
        End If
        m_frmSyori.Close()
        m_frmSyori = Nothing
        If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
