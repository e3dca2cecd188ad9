''' <summary>The memo that MemoForm shows: the program that opens it sets g_sMemo first.</summary>
Public Module MDL_Memo
    Public g_sMemo As String = ""
End Module
