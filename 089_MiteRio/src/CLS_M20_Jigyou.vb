''' <summary>
''' 事業所マスタ(M20_JIGYOUSYO)のクラス
''' </summary>
Public Class CLS_M20_Jigyou

    Public m_Com01 As Com01

    Public Structure gtypJigyou
        Dim CD As String
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M20_Jigyou初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>全件をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetJigyou(ByRef PO_DataList As List(Of gtypJigyou), ByRef PO_ErrMsg As String) As Integer
        ' The map entry "CD=JIGYOU_CD" puts the JIGYOU_CD column into the structure field CD.
        ' @KAISYA_CD is not among the arguments passed, so binding it is left to MstRead.
        Return MstRead(m_Com01, "SELECT JIGYOU_CD FROM M20_JIGYOUSYO WHERE KAISYA_CD = @KAISYA_CD ORDER BY JIGYOU_CD", "CD=JIGYOU_CD", PO_DataList, PO_ErrMsg, "事業所マスタ")
    End Function

End Class
