''' <summary>
''' Reuses FRM_M42_002, changing only its Name and window title.
''' </summary>
Class FRM_M42_005
    Inherits FRM_M42_002

    Public Sub New()
        Name = "FRM_M42_005"
        Text = "初期値設定"
    End Sub
End Class
