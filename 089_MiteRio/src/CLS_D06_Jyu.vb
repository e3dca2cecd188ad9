''' <summary>受注伝票 (D06_JYU_HD / D07_JYU_BD).</summary>
Public Class CLS_D06_Jyu
    Private m_Com01 As Com01

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D06_Jyu初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub
End Class
