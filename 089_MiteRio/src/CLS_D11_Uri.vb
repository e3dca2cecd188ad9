''' <summary>売上伝票 (D11_URI_HD / D12_URI_BD).</summary>
Public Class CLS_D11_Uri
    Private m_Com01 As Com01

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_D11_Uri初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub
End Class
