''' <summary>
''' 摘要マスタ(M08_TEKIYOU)のクラス
''' </summary>
Public Class SummaryStore
    Inherits CLS_MstBnr

    ''' <summary>
    ''' Sets up the base class on M08_TEKIYOU, with TEKI_CD as the code column and TEKI_NM as the
    ''' name column for its inherited queries.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        MyBase.New(PI_Com01, "M08_TEKIYOU", "TEKI_CD", "TEKI_NM", "摘要マスタ")
    End Sub

    Public Function GetTekiyou(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_DataList, PO_ErrMsg)
    End Function

    Public Function GetTekiyou(ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Return GetAll(PO_Ds, PO_ErrMsg)
    End Function

    ''' <summary>
    ''' Single-code lookup that forwards to the base GetOne and returns its status as is.
    ''' </summary>
    Public Function GetOneTekiyou(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Return GetOne(PI_Cd, PO_Data, PO_ErrMsg)
    End Function

End Class
