''' <summary>
''' Declares a class that adds no fields, methods or other members of its own.
''' </summary>
Public Class FRM_M32_004
End Class
