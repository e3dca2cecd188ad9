''' <summary>Stock of a warehouse and product: master row, running quantity, moving average cost.</summary>
Public Module FK11
    Public Structure gtypFK11ZaikoM
        Dim SAITEI_ZAI, SAIDAI_ZAI As Decimal
    End Structure

    Public Structure gtypFK11RuikeiSum
        Dim SUR As Decimal
        Public Sub Initialize()
            SUR = 0
        End Sub
    End Structure

    ''' <summary>0: the warehouse has the product, 15: it has not, -255: error.</summary>
    Public Function Read_M53_SOUKO_HIN(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByRef PO_ZaikoM As gtypFK11ZaikoM, ByRef PO_ZaikoYouhi As genmZaikoYouhi, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_ZaikoM = New gtypFK11ZaikoM
        If gcnnMain.ExecuteAdapterPrm("SELECT HIN_CD FROM M53_SOUKO_HIN WHERE KAISYA_CD = @K AND SOUKO_CD = @S AND HIN_CD = @H", ds, "@K", gstrKaiCd, "@S", PI_SoukoCd, "@H", PI_HinCd) <> Com01Err.Ok Then PO_ErrMsg = gcnnMain.ErrorMessage : Return -255
        Return If(ds.Tables(0).Rows.Count > 0, 0, 15)
    End Function

    ''' <summary>Quantity moved in and out of the warehouse up to PI_Ymd. 0: normal, -255: error.</summary>
    Public Function GetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_Kikaku As String, ByVal PI_Ymd As String, ByRef PO_Sum As gtypFK11RuikeiSum, ByRef PO_ErrMsg As String,
                                 ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByVal PI_Opt1 As Boolean, ByVal PI_Opt2 As Boolean) As Integer
        Dim ds As New DataSet
        PO_Sum.Initialize()
        If gcnnMain.ExecuteAdapterPrm("SELECT ISNULL(SUM(BD.SUR), 0) FROM D42_NYUSYU_BD BD INNER JOIN D41_NYUSYU_HD HD ON HD.KAISYA_CD = BD.KAISYA_CD AND HD.DATA_NO = BD.DATA_NO" &
                " WHERE BD.KAISYA_CD = @K AND BD.SOUKO_CD = @S AND BD.HIN_CD = @H AND (@KI = '' OR BD.KIKAKU = @KI) AND HD.DEN_YMD <= @Y", ds,
                "@K", gstrKaiCd, "@S", PI_SoukoCd, "@H", PI_HinCd, "@KI", PI_Kikaku, "@Y", PI_Ymd) <> Com01Err.Ok Then PO_ErrMsg = gcnnMain.ErrorMessage : Return -255
        PO_Sum.SUR = CDec(ds.Tables(0).Rows(0)(0))
        Return 0
    End Function

    ''' <summary>Purchase amount over purchase quantity of the product into the warehouse up to PI_Ymd, leaving out purchase PI_ExcDataNo. 0: normal, -255: error.</summary>
    Public Function FK11_CalcSoukoAvgTnk(ByVal PI_ExcDataNo As Integer, ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_Ymd As String, ByRef PO_Tnk As Decimal, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        PO_Tnk = 0
        If gcnnMain.ExecuteAdapterPrm("SELECT ISNULL(SUM(BD.KIN), 0), ISNULL(SUM(BD.SUR), 0) FROM D32_SIR_BD BD INNER JOIN D31_SIR_HD HD ON HD.KAISYA_CD = BD.KAISYA_CD AND HD.DATA_NO = BD.DATA_NO" &
                " WHERE BD.KAISYA_CD = @K AND BD.SOUKO_CD = @S AND BD.HIN_CD = @H AND HD.DEN_YMD <= @Y AND HD.DATA_NO <> @N", ds,
                "@K", gstrKaiCd, "@S", PI_SoukoCd, "@H", PI_HinCd, "@Y", PI_Ymd, "@N", PI_ExcDataNo) <> Com01Err.Ok Then PO_ErrMsg = gcnnMain.ErrorMessage : Return -255
        If CDec(ds.Tables(0).Rows(0)(1)) <> 0 Then PO_Tnk = CDec(ds.Tables(0).Rows(0)(0)) / CDec(ds.Tables(0).Rows(0)(1))
        Return 0
    End Function
End Module
