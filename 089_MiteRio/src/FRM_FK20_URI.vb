''' <summary>得意先債権情報計算内訳: shows the amounts FK20.CalcTokskSaiken worked out.</summary>
Public Class FRM_FK20_URI
    Public Sub New(ByVal PI_Saiken As FK20.typFK20Saiken)
        InitializeComponent()
        With PI_Saiken
            ' Each row is a pair of a label and a value. The first row joins the customer code and
            ' short name into one string.
            For Each r As Object() In {New Object() {"請求先", .SeqskCd & " " & .SeqskRm}, New Object() {"売掛残", .UrikkZan}, New Object() {"未落受手形", .MiotiUkete},
                                       New Object() {"売掛債権", .UrikkSaiken}, New Object() {"買掛債務", .KaikkSaimu}, New Object() {"純売掛債権", .JunUrikkSaiken},
                                       New Object() {"与信限度額", .YSN_T_GAK}, New Object() {"与信日数", .YSN_T_DAY}}
                ' Decimal values get thousands separators and no decimals, so 1234567.4 shows as
                ' "1,234,567". Other values are shown as they are.
                dgv1.Rows.Add(r(0), If(TypeOf r(1) Is Decimal, CDec(r(1)).ToString("#,0"), r(1)))
            Next
        End With
    End Sub
End Class
