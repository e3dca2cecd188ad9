''' <summary>
''' 口座マスタ(M24_KOZA)のクラス
''' </summary>
Public Class CLS_M24_Koza

    Public m_Com01 As Com01

    Public Structure gtypKoza
        Dim CD As String
    End Structure

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M24_Koza初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>全件をコード順に読む。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetKoza(ByRef PO_DataList As List(Of gtypKoza), ByRef PO_ErrMsg As String) As Integer
        ' "CD=KOZA_CD" stores the KOZA_CD column in the field CD; only codes are read. @KAISYA_CD
        ' is not passed here, so binding it is left to MstRead.
        Return MstRead(m_Com01, "SELECT KOZA_CD FROM M24_KOZA WHERE KAISYA_CD = @KAISYA_CD ORDER BY KOZA_CD", "CD=KOZA_CD", PO_DataList, PO_ErrMsg, "口座マスタ")
    End Function

End Class
