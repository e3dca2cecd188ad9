<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M52_ItiranCol
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        lstCol = New CheckedListBox : btnOK = New Button : btnCancel = New Button
        Me.SuspendLayout()
        lstCol.SetBounds(12, 12, 244, 300) : lstCol.Name = "lstCol" : lstCol.CheckOnClick = True
        btnOK.SetBounds(92, 320, 78, 24) : btnOK.Name = "btnOK" : btnOK.Text = "OK"
        btnCancel.SetBounds(176, 320, 78, 24) : btnCancel.Name = "btnCancel" : btnCancel.Text = "キャンセル" : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {lstCol, btnOK, btnCancel})
        Me.AcceptButton = btnOK : Me.CancelButton = btnCancel
        Me.ClientSize = New Size(268, 356) : Me.FormBorderStyle = FormBorderStyle.FixedDialog : Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_M52_ItiranCol" : Me.Text = "一覧表示項目設定"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend WithEvents lstCol As CheckedListBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
