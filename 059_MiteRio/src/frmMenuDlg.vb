''' <summary>The plain dialogs that the menu opens with ShowDialog: a caption and a close button.</summary>
Public Class frmMenuDlg
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_Text As String)
        Dim btnEnd As New Button
        Me.SuspendLayout()
        btnEnd.Text = "閉じる"
        btnEnd.DialogResult = DialogResult.Cancel
        btnEnd.Bounds = New Rectangle(200, 120, 90, 28)
        Me.Controls.Add(btnEnd)
        Me.CancelButton = btnEnd
        Me.ClientSize = New Size(300, 160)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = PI_Text
        Me.ResumeLayout(False)
    End Sub
End Class

Public Class frmKaisyaSet : Inherits frmMenuDlg
    Public Sub New()
        MyBase.New("処理会社の切替")
    End Sub
End Class

Public Class frmTanmatuState : Inherits frmMenuDlg
    Public Sub New()
        MyBase.New("端末稼働状況表示")
    End Sub
End Class

Public Class frmAutoUpdate : Inherits frmMenuDlg
    Public Sub New()
        MyBase.New("自動更新設定")
    End Sub
End Class

Public Class frmDelKaisyaData : Inherits frmMenuDlg
    Public Sub New()
        MyBase.New("会社データ削除")
    End Sub
End Class

Public Class frmDelDenData : Inherits frmMenuDlg
    Public Sub New()
        MyBase.New("テストデータ削除")
    End Sub
End Class
