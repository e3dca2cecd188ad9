''' <summary>
''' 商品分類マスタ(M51_HIN_BNR)のクラス
''' </summary>
Public Class CLS_M51_HinBnr

    Public m_Com01 As Com01

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then Throw New Exception("CLS_M51_HinBnr初期化エラー  PI_Com01がNothingです")
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>区分PI_Kbnの商品分類をコード順に読む(PI_Cd1・PI_Cd2は""以外なら上位分類コードの条件)。0:正常、15:データ無し、-255:異常</summary>
    Public Function GetHinBnr(ByVal PI_Kbn As String, ByRef PO_DataList As List(Of MstDef.gtypBnr), ByVal PI_Cd1 As String, ByVal PI_Cd2 As String, ByRef PO_ErrMsg As String) As Integer
        Return MstRead(m_Com01, "SELECT * FROM M51_HIN_BNR WHERE KAISYA_CD = @KAISYA_CD AND HIN_BNR_KBN = @KBN AND (@CD1 = '' OR HIN_BNR_CD1 = @CD1) AND (@CD2 = '' OR HIN_BNR_CD2 = @CD2) ORDER BY HIN_BNR_CD",
                       "KBN=HIN_BNR_KBN,CD=HIN_BNR_CD,NM=HIN_BNR_NM", PO_DataList, PO_ErrMsg, "商品分類マスタ", "@KBN", PI_Kbn, "@CD1", PI_Cd1, "@CD2", PI_Cd2)
    End Function

End Class
