''' <summary>
''' Stand-in for 自動更新設定: the setting for updating the program files from the vendor's update
''' server, which this machine has no part of. It only shows its caption and closes.
''' </summary>
Public Class frmAutoUpdate : Inherits frmMenuDlg
    Public Sub New()
        MyBase.New("自動更新設定")
    End Sub
End Class
