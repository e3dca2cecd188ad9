Partial Class FRM_FK08
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgv1 As DataGridView
    Friend WithEvents btnSelect As Button

    Private Sub InitializeComponent()
        dgv1 = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        dgv1.Columns.Add("Title", "")
        dgv1.Columns.Add("Kin", "単価")
        btnSelect = New Button With {.Dock = DockStyle.Bottom, .Text = "選択"}
        Controls.Add(dgv1)
        Controls.Add(btnSelect)
        ClientSize = New Size(400, 300)
        StartPosition = FormStartPosition.CenterParent
    End Sub
End Class
