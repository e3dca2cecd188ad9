''' <summary>
''' Detail-settings form that only passes its window title to FRM_COM01_Settei.
''' </summary>
Public Class FRM_LU53_002
    Inherits FRM_COM01_Settei

    Public Sub New()
        MyBase.New("売上内訳表　詳細設定")
    End Sub
End Class
