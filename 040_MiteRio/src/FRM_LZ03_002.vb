''' <summary>
''' Settings form that only gives the base form its window title.
''' </summary>
Public Class FRM_LZ03_002
    Inherits FRM_COM01_Settei

    Public Sub New()
        MyBase.New("整備一覧表　詳細設定")
    End Sub
End Class
