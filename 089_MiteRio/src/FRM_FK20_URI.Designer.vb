Partial Class FRM_FK20_URI
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgv1 As DataGridView
    Friend WithEvents btnClose As Button

    Private Sub InitializeComponent()
        dgv1 = New DataGridView With {.Name = "dgv1", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
        dgv1.Columns.Add("Nm", "")
        dgv1.Columns.Add("Kin", "金額")
        btnClose = New Button With {.Name = "btnClose", .Dock = DockStyle.Bottom, .Text = "閉じる", .DialogResult = DialogResult.Cancel}
        Controls.Add(dgv1)
        Controls.Add(btnClose)
        CancelButton = btnClose
        ClientSize = New Size(360, 260)
        StartPosition = FormStartPosition.CenterParent
        Text = "得意先債権情報"
    End Sub
End Class
