''' <summary>
''' Lets the user pick a printer and saves it as ZenkaiPrinterName in the FRM_LG08_001 INI section,
''' the same key the constructor reads to preselect the last choice.
''' </summary>
Public Class FRM_LG08_002

    Public Sub New()
        InitializeComponent()
        Dim prn As String = ""
        Com05_IniGet(gstrMyPgIniFullPath, "FRM_LG08_001", "ZenkaiPrinterName", prn)
        For Each p As String In FK04_GetPrinter()
            cboPrinter.AddList(p, p)
            ' When no printer matches the saved name, nothing is selected and OK asks for a
            ' choice.
            If p = prn Then cboPrinter.SelectedIndex = cboPrinter.Items.Count - 1
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If cboPrinter.SelectedIndex < 0 Then
            MessageBox.Show("プリンタを選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Com05_IniSet(gstrMyPgIniFullPath, "FRM_LG08_001", "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
