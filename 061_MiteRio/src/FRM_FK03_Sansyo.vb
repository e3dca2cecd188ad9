''' <summary>発注・仕入・売上・見積の検索・選択画面の共通の画面部品</summary>
Public Class FRM_FK03_Sansyo
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgv1 As DataGridView
    Friend WithEvents btnSelect As Button

    ''' <summary>
    ''' Builds the common layout in code. A read-only, full-row-select grid fills the form above a
    ''' select button docked at the bottom. The form is centred on its parent and uses the given
    ''' title.
    ''' </summary>
    Protected Sub New(ByVal title As String)
        dgv1 = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        btnSelect = New Button With {.Dock = DockStyle.Bottom, .Text = "選択"}
        Controls.Add(dgv1)
        Controls.Add(btnSelect)
        ClientSize = New Size(800, 450)
        StartPosition = FormStartPosition.CenterParent
        Text = title
    End Sub
End Class
