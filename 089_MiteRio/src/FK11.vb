''' <summary>倉庫在庫: 倉庫品目マスタ、累計在庫数、倉庫移動平均単価（R31_SOUKO_HIN から）</summary>
Public Module FK11
    ''' <summary>
    ''' Minimum and maximum stock for one warehouse and item, filled by Read_M53_SOUKO_HIN.
    ''' </summary>
    Public Structure gtypFK11ZaikoM
        Public SAITEI_ZAI, SAIDAI_ZAI As Decimal
    End Structure

    Public Structure gtypFK11RuikeiSum
        Public SUR, MI_SEIBI_SUR As Decimal
        Public Sub Initialize()
            SUR = 0 : MI_SEIBI_SUR = 0
        End Sub
    End Structure

    ''' <summary>0:正常 15:存在せず -255:エラー</summary>
    Public Function Read_M53_SOUKO_HIN(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByRef PO_ZaikoM As gtypFK11ZaikoM, ByRef PO_ZaikoYouhi As genmZaikoYouhi, ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' Reset first, so a missing row or a failed read leaves both levels at zero; PO_ZaikoYouhi
        ' is written only when a row is found.
        PO_ZaikoM = New gtypFK11ZaikoM
        ' The inner join to M52_HIN means a warehouse row whose item master row is missing is also
        ' reported as not found.
        If gcnnMain.ExecuteAdapterPrm("SELECT M53.*, HN.ZAIKO_YOUHI FROM M53_SOUKO_HIN M53 INNER JOIN M52_HIN HN ON HN.KAISYA_CD = M53.KAISYA_CD AND HN.HIN_CD = M53.HIN_CD " &
                                      "WHERE M53.KAISYA_CD = @KAI AND M53.SOUKO_CD = @SOUKO AND M53.HIN_CD = @HIN", ds, "@KAI", gstrKaiCd, "@SOUKO", PI_SoukoCd, "@HIN", PI_HinCd) < 0 Then
            PO_ErrMsg = gcnnMain.ErrorMessage : Return -255
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return Com01Err.Inv
        Dim r As DataRow = ds.Tables(0).Rows(0)
        PO_ZaikoYouhi = CType(CInt(r("ZAIKO_YOUHI")), genmZaikoYouhi)
        PO_ZaikoM.SAITEI_ZAI = CDec(r("SAITEI_ZAI")) : PO_ZaikoM.SAIDAI_ZAI = CDec(r("SAIDAI_ZAI"))
        Return 0
    End Function

    ''' <summary>基準日までの倉庫・商品の累計在庫数と未整備数。PI_DenBnrCd/PI_DataNo の伝票の分は除く。0:正常 -255:エラー</summary>
    Public Function GetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_Kikaku As String, ByVal PI_KjnYmd As String, ByRef PO_Sum As gtypFK11RuikeiSum,
                                 ByRef PO_ErrMsg As String, ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByVal PI_Dummy1 As Boolean, ByVal PI_Dummy2 As Boolean) As Integer
        ' Zeroed first, so a failed read returns -255 with both totals at zero.
        PO_Sum.Initialize()
        ' Both totals use one filter: the company, warehouse and item, dates up to and including
        ' PI_KjnYmd, and every row except those of slip class PI_DenBnrCd with number PI_DataNo.
        ' Example: rows of 10 and -3, plus 5 from the excluded slip, give SUR = 7.
        Dim v As Object = Sum("SUM(SUR)", "", PI_SoukoCd, PI_HinCd, PI_KjnYmd, PI_DenBnrCd, PI_DataNo, PO_ErrMsg)
        Dim m As Object = Sum("SUM(MI_SEIBI_SUR)", "", PI_SoukoCd, PI_HinCd, PI_KjnYmd, PI_DenBnrCd, PI_DataNo, PO_ErrMsg)
        ' Sum yields Nothing only when the query fails, and by then it has set PO_ErrMsg; an empty
        ' match gives 0, not Nothing.
        If v Is Nothing OrElse m Is Nothing Then Return -255
        PO_Sum.SUR = CDec(v) : PO_Sum.MI_SEIBI_SUR = CDec(m)
        Return 0
    End Function

    ''' <summary>基準日までの入庫の税抜金額÷数量。入庫がなければ 0。0:正常 -255:エラー</summary>
    Public Function FK11_CalcSoukoAvgTnk(ByVal PI_DataNo As Integer, ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_KjnYmd As String, ByRef PO_Tnk As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Only rows with a positive quantity count, and the rows of slip class "5" numbered
        ' PI_DataNo are left out of both sums.
        Dim kin As Object = Sum("SUM(ZEIOFF)", " AND SUR > 0", PI_SoukoCd, PI_HinCd, PI_KjnYmd, "5", PI_DataNo, PO_ErrMsg)
        Dim sur As Object = Sum("SUM(SUR)", " AND SUR > 0", PI_SoukoCd, PI_HinCd, PI_KjnYmd, "5", PI_DataNo, PO_ErrMsg)
        If kin Is Nothing OrElse sur Is Nothing Then Return -255
        ' Example: 1000 over 3 gives 333.3333. Math.Round without a mode rounds halves to even,
        ' and a zero quantity gives 0 instead of a division by zero.
        PO_Tnk = If(CDec(sur) = 0, 0D, Math.Round(CDec(kin) / CDec(sur), 4))
        Return 0
    End Function

    ''' <summary>
    ''' Runs one aggregate over R31_SOUKO_HIN. PI_Expr and PI_Cond are pasted into the SQL text,
    ''' while the values go in as parameters, and ISNULL turns an empty match into 0.
    ''' </summary>
    Private Function Sum(ByVal PI_Expr As String, ByVal PI_Cond As String, ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByVal PI_KjnYmd As String, ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Object
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm("SELECT ISNULL(" & PI_Expr & ", 0) AS V FROM R31_SOUKO_HIN WHERE KAISYA_CD = @KAI AND SOUKO_CD = @SOUKO AND HIN_CD = @HIN AND INOUT_YMD <= @YMD" & PI_Cond &
                                      " AND NOT (DEN_BNR_CD = @BNR AND DATA_NO = @NO)", ds, "@KAI", gstrKaiCd, "@SOUKO", PI_SoukoCd, "@HIN", PI_HinCd, "@YMD", PI_KjnYmd, "@BNR", PI_DenBnrCd, "@NO", PI_DataNo) < 0 Then
            PO_ErrMsg = gcnnMain.ErrorMessage : Return Nothing
        End If
        ' An aggregate without GROUP BY returns exactly one row, so row 0 always exists here.
        Return ds.Tables(0).Rows(0)("V")
    End Function
End Module
