''' <summary>
''' Runs the period totals. It stores the period in the shared m_Joken and shows a progress form. It
''' then builds two work tables and reads the result, and each step runs only while the previous one
''' returned 0.
''' </summary>
Public Class FRM_LS30_001
    Inherits FRM_COM01_Kikan

    Public Sub New()
        MyBase.New(C_MSGBOX_TITLE)
        m_Joken.Initialize()
    End Sub

    Protected Overrides Function Syukei(ByVal kikanFr As String, ByVal kikanTo As String, ByRef ds As DataSet, ByRef strMsg As String) As Integer
        m_Joken.KikanFr = kikanFr
        m_Joken.KikanTo = kikanTo
        m_frmSyori = New FRM_COM09_001(Me, True, "集計中")
        m_frmSyori.Show()
        Dim rtn As Integer = FncMakeWkTbl_1(strMsg)
        If rtn = 0 Then rtn = FncMakeWkTbl_2(strMsg)
        If rtn = 0 Then rtn = GetData(ds, strMsg)
        m_frmSyori.Close()
        m_frmSyori = Nothing
        Return rtn
    End Function
End Class
