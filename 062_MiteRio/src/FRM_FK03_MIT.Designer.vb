Partial Class FRM_FK03_MIT
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgv1 As DataGridView
    Friend WithEvents btnSelect As Button

    Private Sub InitializeComponent()
        dgv1 = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        btnSelect = New Button With {.Dock = DockStyle.Bottom, .Text = "選択"}
        Controls.Add(dgv1)
        Controls.Add(btnSelect)
        ClientSize = New Size(800, 450)
        StartPosition = FormStartPosition.CenterParent
        Text = "見積検索"
    End Sub
End Class
