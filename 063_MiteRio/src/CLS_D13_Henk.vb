''' <summary>Returns (D13_HENKYAK) of orders.</summary>
Public Class CLS_D13_Henk
    Private m_Com01 As Com01
    ''' <summary>
    ''' Range of JDATA_NO values that GetDenpyoLst reads. BETWEEN makes both bounds inclusive, so Fr
    ''' 100 and To 105 match six order numbers.
    ''' </summary>
    Public m_Joken As gtypSearch

    Public Structure gtypSearch
        Public JDataNo_Fr, JDataNo_To As Integer
        Public Sub Initialize()
            JDataNo_Fr = 0 : JDataNo_To = 0
        End Sub
    End Structure

    Public Structure gtypHenkyak
        Public JDATA_NO, JMEI_SEQ, SYUKKA_DATA_NO, UniqueKey, KENSYU_MEI_SEQ As Integer
        Public HENK_SUR As Decimal
        Public JYU_NO, END_YMD, HENK_YMD, SOUKO_CD, D54_BIKOU As String
        Public D08_Syukka As CLS_D08_Syukka.gtypSyukka
    End Structure

    Public Sub New(ByVal PI_Com01 As Com01)
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>The returns of the orders in m_Joken. 0: found, 15: none, -255: error.</summary>
    Public Function GetDenpyoLst(ByRef PO_Lst As List(Of gtypHenkyak), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' The list is emptied first, so it holds no stale rows when the query fails.
        PO_Lst.Clear()
        Dim rc As Com01Err = m_Com01.ExecuteAdapterPrm("SELECT JDATA_NO, JMEI_SEQ, HENK_SUR FROM D13_HENKYAK WHERE KAISYA_CD = @K AND JDATA_NO BETWEEN @F AND @T ORDER BY JDATA_NO, JMEI_SEQ", ds,
                                     "@K", gstrKaiCd, "@F", m_Joken.JDataNo_Fr, "@T", m_Joken.JDataNo_To)
        ' Inv is passed back unchanged rather than turned into -255, and PO_ErrMsg stays empty.
        If rc = Com01Err.Inv Then Return Com01Err.Inv
        If rc <> Com01Err.Ok Then PO_ErrMsg = m_Com01.ErrorMessage : Return -255
        For Each r As DataRow In ds.Tables(0).Rows
            ' Only these three fields are filled. Rows keep the query's JDATA_NO, JMEI_SEQ order.
            PO_Lst.Add(New gtypHenkyak With {.JDATA_NO = CInt(r("JDATA_NO")), .JMEI_SEQ = CInt(r("JMEI_SEQ")), .HENK_SUR = CDec(r("HENK_SUR"))})
        Next
        ' An empty result from a successful query returns 15, not an error.
        Return If(PO_Lst.Count > 0, 0, 15)
    End Function
End Class
