''' <summary>
''' Ties the shared report base to this report: the constructor passes the title, the "見積日" label,
''' the FRM_LU03_002 dialog type and five default condition names, and the overrides supply m_Joken,
''' its loader and the query.
''' </summary>
Public Class FRM_LU03_001
    Inherits FRM_COM01_Report

    Public Sub New()
        MyBase.New(C_MSGBOX_TITLE, "見積日", GetType(FRM_LU03_002), C_DEFAULT_JOKEN_TOK_1, C_DEFAULT_JOKEN_HIN_1, C_DEFAULT_JOKEN_TAN_1, C_DEFAULT_JOKEN_TOK_2, C_DEFAULT_JOKEN_GOKEI)
    End Sub

    Protected Overrides Function Joken() As Object
        Return m_Joken
    End Function

    Protected Overrides Function SetJoken(ByVal PI_JokenNm As String, ByRef PO_ErrMsg As String) As Integer
        Return SetDefaultJoken(PI_JokenNm, PO_ErrMsg)
    End Function

    Protected Overrides Function Syukei(ByVal frmSyori As FRM_COM09_001, ByVal denYmdFr As String, ByVal denYmdTo As String, ByRef ds As DataSet, ByRef strMsg As String) As Integer
        m_Joken.DenYmdFr = denYmdFr
        m_Joken.DenYmdTo = denYmdTo
        m_frmSyori = frmSyori
        ' SyukeiGokei picks the query: true runs GetGokeiData, otherwise GetData, and both receive
        ' ds and strMsg.
        Return If(m_Joken.SyukeiGokei, GetGokeiData(ds, strMsg), GetData(ds, strMsg))
    End Function
End Class
