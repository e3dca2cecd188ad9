<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK12_001
    Inherits System.Windows.Forms.Form

    Friend WithEvents rdoEdit As RadioButton
    Friend WithEvents rdoPivt As RadioButton
    Friend WithEvents lstCol As CheckedListBox
    Friend WithEvents txtFileName As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Private Sub InitializeComponent()
        rdoEdit = New RadioButton With {.Name = "rdoEdit", .Text = "編集用", .Location = New Point(12, 10), .AutoSize = True}
        rdoPivt = New RadioButton With {.Name = "rdoPivt", .Text = "ピボット用", .Location = New Point(150, 10), .AutoSize = True}
        lstCol = New CheckedListBox With {.Name = "lstCol", .Location = New Point(12, 36), .Size = New Size(300, 260), .CheckOnClick = True}
        txtFileName = New TextBox With {.Name = "txtFileName", .Location = New Point(12, 304), .Size = New Size(300, 20)}
        btnOK = New Button With {.Name = "btnOK", .Text = "出力", .Location = New Point(156, 332), .Size = New Size(75, 25)}
        btnCancel = New Button With {.Name = "btnCancel", .Text = "キャンセル", .Location = New Point(237, 332), .Size = New Size(75, 25), .DialogResult = DialogResult.Cancel}
        ClientSize = New Size(324, 368)
        Controls.AddRange({rdoEdit, rdoPivt, lstCol, txtFileName, btnOK, btnCancel})
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Name = "FRM_FK12_001"
    End Sub

End Class
