''' <summary>
''' 単位マスタ(M21_TANI)のクラス
''' </summary>
Public Class CLS_M21_Tani
    Inherits CLS_MstBnr

    ''' <summary>
    ''' Points the inherited GetAll and GetOne at table M21_TANI, with TANI_CD as the code column
    ''' and TANI_NM as the name column.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01, "M21_TANI", "TANI_CD", "TANI_NM", "単位マスタ")
    End Sub

    ''' <summary>
    ''' Returns the base GetAll result and error message as is, so callers see the base class's
    ''' status codes.
    ''' </summary>
    Public Function GetTani(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_DataList, PO_ErrMsg)
    End Function

    Public Function GetTani(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_Ds, PO_ErrMsg)
    End Function

    Public Function GetOneTani(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Return GetOne(PI_Cd, PO_Data, PO_ErrMsg)
    End Function

End Class
