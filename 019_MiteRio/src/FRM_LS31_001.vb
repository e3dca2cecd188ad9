Public Class FRM_LS31_001
    Inherits FRM_COM01_Kikan

    Public Sub New()
        MyBase.New(C_MSGBOX_TITLE)
        m_Joken.Initialize()
    End Sub

    Protected Overrides Function Syukei(ByVal kikanFr As String, ByVal kikanTo As String, ByRef ds As DataSet, ByRef strMsg As String) As Integer
        m_Joken.KikanFr = kikanFr
        m_Joken.KikanTo = kikanTo
        Return GetData_T(ds, strMsg)
    End Function
End Class
