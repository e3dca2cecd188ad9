Public Class FRM_M32_005
End Class
