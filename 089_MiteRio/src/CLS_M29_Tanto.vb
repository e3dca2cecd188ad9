''' <summary>
''' 担当者マスタ(M29_TANTO)のクラス
''' </summary>
Public Class CLS_M29_Tanto

    Public m_Com01 As Com01

    Public Structure gtypTanto
        Dim CD As String
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M29_Tanto初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>全件をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetTanto(ByRef PO_DataList As List(Of gtypTanto), ByRef PO_ErrMsg As String) As Integer
        ' "CD=TAN_CD" maps the staff code column to the field CD, and only that column is read.
        ' @KAISYA_CD is left to MstRead, since it is not passed here.
        Return MstRead(m_Com01, "SELECT TAN_CD FROM M29_TANTO WHERE KAISYA_CD = @KAISYA_CD ORDER BY TAN_CD", "CD=TAN_CD", PO_DataList, PO_ErrMsg, "担当者マスタ")
    End Function

End Class
