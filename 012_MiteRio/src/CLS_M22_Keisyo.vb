''' <summary>
''' 敬称マスタ(M22_KEISYO)のクラス
''' </summary>
Public Class CLS_M22_Keisyo
    Inherits CLS_MstBnr

    ''' <summary>
    ''' Hands the base class the M22_KEISYO table, with its KEISYO_CD code column and KEISYO_NM name
    ''' column, which the inherited GetAll and GetOne receive.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01, "M22_KEISYO", "KEISYO_CD", "KEISYO_NM", "敬称マスタ")
    End Sub

    Public Function GetKeisyo(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_DataList, PO_ErrMsg)
    End Function

    Public Function GetKeisyo(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_Ds, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' Passes the code straight to the base GetOne, which fills PO_Data; the Integer status comes
    ''' back unchanged.
    ''' </summary>
    Public Function GetOneKeisyo(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Return GetOne(PI_Cd, PO_Data, PO_ErrMsg)
    End Function

End Class
