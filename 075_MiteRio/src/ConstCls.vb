''' <summary>Return codes of the import checks.</summary>
Friend Class ConstCls
    Public Const RTN_NORMAL As Integer = 0
End Class
