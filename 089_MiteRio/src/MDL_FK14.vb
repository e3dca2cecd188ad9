''' <summary>Tax rates by tax code and enforcement date (M01_KAZEI_BD), read once and looked up per slip date.</summary>
Public Module MDL_FK14
    Public Const RTN_CODE_NO_Item As Integer = 15

    Public Structure gtypFK14Kazei
        Public KAZEI As String
        Public SEKOU_YMD As String
        Public ZEIRIT As Integer
    End Structure

    ''' <summary>Reads every rate row, latest enforcement date first. 0, RTN_CODE_NO_Item when there is none, or -255.</summary>
    Public Function FK14_SetKazeiInfo(ByRef PO_Kazei() As gtypFK14Kazei, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapter("SELECT KAZEI, SEKOU_YMD, ZEIRIT FROM M01_KAZEI_BD ORDER BY KAZEI, SEKOU_YMD DESC", ds, "") < 0 Then
            PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        PO_Kazei = (From r As DataRow In ds.Tables(0).Rows
                    Select New gtypFK14Kazei With {.KAZEI = r("KAZEI").ToString.Trim, .SEKOU_YMD = r("SEKOU_YMD").ToString.Trim, .ZEIRIT = CInt(r("ZEIRIT"))}).ToArray
        Return If(PO_Kazei.Length = 0, RTN_CODE_NO_Item, 0)
    End Function

    ''' <summary>Rate of the tax code in force on the date (yyyyMMdd or yyyy/MM/dd); 0 when none is.</summary>
    Public Function FK14_GetZeirit(ByRef PI_Kazei() As gtypFK14Kazei, ByVal PI_KazeiCd As String, ByVal PI_Ymd As String) As Integer
        Dim ymd As String = Replace(Trim(PI_Ymd), "/", "")
        For Each k As gtypFK14Kazei In If(PI_Kazei, {})
            If k.KAZEI = Trim(PI_KazeiCd) AndAlso k.SEKOU_YMD <= ymd Then Return k.ZEIRIT
        Next
        Return 0
    End Function
End Module
