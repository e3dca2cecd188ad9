''' <summary>
''' Reuses FRM_M32_002 unchanged, setting only its Name and window title when it is constructed.
''' </summary>
Public Class FRM_M32_005
    Inherits FRM_M32_002

    Public Sub New()
        Name = "FRM_M32_005"
        Text = "初期値設定"
    End Sub
End Class
