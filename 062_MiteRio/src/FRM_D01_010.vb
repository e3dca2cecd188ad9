''' <summary>外税金額明細: 税率毎の税抜額と一括税額を表示し、伝票外税の時は一括税額を修正して g_TotalByZeirit に戻す</summary>
Public Class FRM_D01_010
    Inherits FRM_COM01_ZeiMeisai

    Public Sub New(ByVal PI_TaxProcFl As genmTaxProcFl)
        ' The shared g_TotalByZeirit list and the caller's tax flag go to the base form.
        MyBase.New(C_MSGBOX_TITLE, g_TotalByZeirit, PI_TaxProcFl)
    End Sub
End Class
