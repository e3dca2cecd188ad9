<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK12_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstJoken As ListBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Private Sub InitializeComponent()
        lstJoken = New ListBox With {.Name = "lstJoken", .Location = New Point(12, 12), .Size = New Size(300, 260)}
        btnOK = New Button With {.Name = "btnOK", .Text = "OK", .Location = New Point(156, 280), .Size = New Size(75, 25)}
        btnCancel = New Button With {.Name = "btnCancel", .Text = "キャンセル", .Location = New Point(237, 280), .Size = New Size(75, 25), .DialogResult = DialogResult.Cancel}
        ClientSize = New Size(324, 316)
        Controls.AddRange({lstJoken, btnOK, btnCancel})
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Text = "条件選択"
        Name = "FRM_FK12_002"
    End Sub

End Class
