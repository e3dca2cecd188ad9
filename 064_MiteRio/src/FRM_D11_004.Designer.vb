<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_D11_004
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblTokskOld = New System.Windows.Forms.Label With {.Name = "lblTokskOld", .Location = New System.Drawing.Point(5, 8), .Size = New System.Drawing.Size(360, 19)}
        Me.txtTokskCd_New = New System.Windows.Forms.TextBox With {.Name = "txtTokskCd_New", .Location = New System.Drawing.Point(5, 36), .Size = New System.Drawing.Size(100, 19), .MaxLength = 20}
        Me.lblTokskNm_New = New System.Windows.Forms.Label With {.Name = "lblTokskNm_New", .Location = New System.Drawing.Point(110, 38), .Size = New System.Drawing.Size(255, 19)}
        Me.btnOk = New System.Windows.Forms.Button With {.Name = "btnOk", .Text = "OK(Enter)", .Location = New System.Drawing.Point(369 - 246, 110 - 32), .Size = New System.Drawing.Size(117, 27), .BackColor = System.Drawing.Color.FromArgb(51, 153, 153), .ForeColor = System.Drawing.Color.White}
        Me.btnCancel = New System.Windows.Forms.Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ(Esc)", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New System.Drawing.Point(369 - 122, 110 - 32), .Size = New System.Drawing.Size(117, 27), .BackColor = System.Drawing.Color.FromArgb(51, 153, 153), .ForeColor = System.Drawing.Color.White}
        Me.Controls.AddRange({Me.lblTokskOld, Me.txtTokskCd_New, Me.lblTokskNm_New, Me.btnOk, Me.btnCancel})
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.ClientSize = New System.Drawing.Size(369, 110)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D11_004"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上入力－複写先得意先指定"
    End Sub
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblTokskOld As Label
    Friend WithEvents txtTokskCd_New As TextBox
    Friend WithEvents lblTokskNm_New As Label
End Class
