<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LG08_002
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.cboPrinter = New Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblPrinter.Location = New System.Drawing.Point(12, 15)
        Me.lblPrinter.Size = New System.Drawing.Size(80, 19)
        Me.lblPrinter.Text = "プリンタ"
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.Location = New System.Drawing.Point(92, 12)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Size = New System.Drawing.Size(200, 19)
        Me.btnOk.Location = New System.Drawing.Point(310, 12)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.Text = "OK(F5)"
        Me.btnCancel.Location = New System.Drawing.Point(310, 45)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(425, 85)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPrinter, Me.cboPrinter, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FRM_LG08_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
