''' <summary>
''' A settings dialog whose only addition to its base form is its window title.
''' </summary>
Public Class FRM_LG04_002
    Inherits FRM_COM01_Settei

    Public Sub New()
        MyBase.New("仕入先別貸出一覧表　詳細設定")
    End Sub
End Class
