<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_D06_005
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.clbHyoji = New System.Windows.Forms.CheckedListBox With {.Name = "clbHyoji", .Location = New System.Drawing.Point(5, 5), .Size = New System.Drawing.Size(360, 300), .CheckOnClick = True}
        Me.clbKinou = New System.Windows.Forms.CheckedListBox With {.Name = "clbKinou", .Location = New System.Drawing.Point(5, 312), .Size = New System.Drawing.Size(360, 70), .CheckOnClick = True}
        Me.btnOk = New System.Windows.Forms.Button With {.Name = "btnOk", .Text = "OK(Enter)", .Location = New System.Drawing.Point(369 - 246, 420 - 32), .Size = New System.Drawing.Size(117, 27), .BackColor = System.Drawing.Color.FromArgb(51, 153, 153), .ForeColor = System.Drawing.Color.White}
        Me.btnCancel = New System.Windows.Forms.Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ(Esc)", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New System.Drawing.Point(369 - 122, 420 - 32), .Size = New System.Drawing.Size(117, 27), .BackColor = System.Drawing.Color.FromArgb(51, 153, 153), .ForeColor = System.Drawing.Color.White}
        Me.Controls.AddRange({Me.clbHyoji, Me.clbKinou, Me.btnOk, Me.btnCancel})
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.ClientSize = New System.Drawing.Size(369, 420)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D06_005"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注入力－伝票設定"
    End Sub
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents clbHyoji As CheckedListBox
    Friend WithEvents clbKinou As CheckedListBox
End Class
