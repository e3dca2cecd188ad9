''' <summary>
''' The plain detail-settings dialog of a report whose own settings dialog holds no settings the
''' report's code reads: OK and Cancel only.
''' </summary>
Public Class FRM_COM01_Settei
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_Title As String)
        Dim btnOk As New Button With {.Name = "btnOk", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(12, 12), .Size = New Size(100, 27)}
        Dim btnCancel As New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ(Esc)", .DialogResult = DialogResult.Cancel, .Location = New Point(118, 12), .Size = New Size(100, 27)}
        For Each btn As Button In {btnOk, btnCancel}
            btn.BackColor = Color.FromArgb(51, 153, 153)
            btn.ForeColor = Color.White
            Me.Controls.Add(btn)
        Next
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
        Me.BackColor = Color.FromArgb(240, 245, 240)
        Me.ClientSize = New Size(230, 51)
        Me.Font = New Font("ＭＳ ゴシック", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = PI_Title
    End Sub
End Class
