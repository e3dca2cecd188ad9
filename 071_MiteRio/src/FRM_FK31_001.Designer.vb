<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK31_001
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.txtFileNm = New TextBox()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.txtFileNm.Location = New Point(20, 15) : Me.txtFileNm.Size = New Size(400, 22) : Me.txtFileNm.Name = "txtFileNm"
        Me.btnOk.Location = New Point(250, 50) : Me.btnOk.Size = New Size(80, 30) : Me.btnOk.Name = "btnOk" : Me.btnOk.Text = "出力"
        Me.btnCancel.Location = New Point(340, 50) : Me.btnCancel.Size = New Size(80, 30) : Me.btnCancel.Name = "btnCancel" : Me.btnCancel.Text = "キャンセル" : Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.ClientSize = New Size(440, 95)
        Me.Controls.AddRange(New Control() {Me.txtFileNm, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK31_001"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "CSV出力"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents txtFileNm As TextBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
