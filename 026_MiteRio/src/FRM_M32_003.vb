''' <summary>
''' Holds two public integer fields and two public string fields for other code to set and read.
''' </summary>
Public Class FRM_M32_003
    Public m_SIME_TYPE, m_SIME_YMD1 As Integer
    Public m_CHUKET_MD, m_HONKET_MD As String
End Class
