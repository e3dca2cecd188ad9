<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_D06_010
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgvZei = New System.Windows.Forms.DataGridView With {.Name = "dgvZei", .Location = New System.Drawing.Point(5, 5), .Size = New System.Drawing.Size(360, 150), .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        Me.dgvZei.Columns.Add("KAZEI_RM", "税区分")
        Me.dgvZei.Columns.Add("ZEIRIT", "税率")
        Me.dgvZei.Columns.Add("ZEIOFF", "税抜額")
        Me.dgvZei.Columns.Add("IKKATUZEI", "消費税")
        For i As Integer = 0 To 2 : Me.dgvZei.Columns(i).ReadOnly = True : Next
        Me.btnOk = New System.Windows.Forms.Button With {.Name = "btnOk", .Text = "OK(Enter)", .Location = New System.Drawing.Point(369 - 246, 195 - 32), .Size = New System.Drawing.Size(117, 27), .BackColor = System.Drawing.Color.FromArgb(51, 153, 153), .ForeColor = System.Drawing.Color.White}
        Me.btnCancel = New System.Windows.Forms.Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ(Esc)", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New System.Drawing.Point(369 - 122, 195 - 32), .Size = New System.Drawing.Size(117, 27), .BackColor = System.Drawing.Color.FromArgb(51, 153, 153), .ForeColor = System.Drawing.Color.White}
        Me.Controls.AddRange({Me.dgvZei, Me.btnOk, Me.btnCancel})
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.ClientSize = New System.Drawing.Size(369, 195)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D06_010"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受注入力－外税金額明細"
    End Sub
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents dgvZei As DataGridView
End Class
