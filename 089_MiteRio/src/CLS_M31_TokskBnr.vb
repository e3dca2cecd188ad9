''' <summary>
''' 得意先分類マスタ(M31_TOKSK_BNR)のクラス
''' </summary>
Public Class CLS_M31_TokskBnr
    Inherits CLS_MstBnr

    Public Sub New(ByRef PI_Com01 As Com01)
        ' The base class receives the table, its code and name columns, and the label used in
        ' messages; every getter below only forwards to the base GetAll or GetOne.
        MyBase.New(PI_Com01, "M31_TOKSK_BNR", "TOKSK_BNR_CD", "TOKSK_BNR_NM", "得意先分類マスタ")
    End Sub

    Public Function GetTokskBnr(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_DataList, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' Overload that fills a DataSet instead of a list, through the base GetAll.
    ''' </summary>
    Public Function GetTokskBnr(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_Ds, PO_ErrMsg)
    End Function

    Public Function GetOneTokskBnr(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Return GetOne(PI_Cd, PO_Data, PO_ErrMsg)
    End Function

End Class
