''' <summary>
''' Adds no members of its own here; FRM_M32_005 inherits from it unchanged.
''' </summary>
Public Class FRM_M32_002
End Class
