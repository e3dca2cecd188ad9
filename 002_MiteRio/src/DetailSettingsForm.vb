''' <summary>
''' A settings dialog whose only addition to its base form is its window title.
''' </summary>
Public Class DetailSettingsForm
    Inherits FRM_COM01_Settei

    Public Sub New()
        MyBase.New("出荷予定表　詳細設定")
    End Sub
End Class
