<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C30_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Location = New System.Drawing.Point(12, 12)
        Me.lblMsg.Size = New System.Drawing.Size(360, 60)
        Me.lblMsg.Text = "指定した決算年月日以前の伝票データを削除します。" & vbCrLf & "バックアップは作成済みですか？"
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Location = New System.Drawing.Point(196, 80)
        Me.btnOK.Size = New System.Drawing.Size(85, 28)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Location = New System.Drawing.Point(287, 80)
        Me.btnCancel.Size = New System.Drawing.Size(85, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMsg, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "FRM_C30_002"
        Me.Text = "データ削除"
        Me.ResumeLayout(False)
    End Sub
End Class
