''' <summary>得意先債権: a billing customer's receivable, bills received not yet due and the payable to its offset supplier on a date.</summary>
Public Module FK20

    ''' <summary>
    ''' Holds the query conditions and the amounts that CalcTokskSaiken writes back;
    ''' Initialize_Joken resets only the conditions, not the amounts.
    ''' </summary>
    Public Class typFK20Saiken
        Public SeqskCd As String = "", SeqskRm As String = "", SousaiSirskCd As String = ""
        ''' <summary>
        ''' Data numbers of one sales slip and one receipt slip whose amounts are taken out of
        ''' UrikkZan_Other.
        ''' </summary>
        Public JogaiUriDataNo, JogaiNykDataNo As Integer
        Public YSN_T_DAY As String = "", YSN_R_DAY As String = ""
        Public YSN_T_GAK, YSN_R_GAK As Decimal
        Public TAX_HSU_FL As Integer
        ''' <summary>売掛残 (all slips), 売掛残 without the excluded slips, 未落受手形, 売掛債権, 買掛債務, 純売掛債権.</summary>
        Public UrikkZan, UrikkZan_Other, MiotiUkete, UrikkSaiken, KaikkSaimu, JunUrikkSaiken As Decimal

        Public Sub Initialize_Joken()
            SeqskCd = "" : SeqskRm = "" : SousaiSirskCd = "" : JogaiUriDataNo = 0 : JogaiNykDataNo = 0
            YSN_T_DAY = "" : YSN_R_DAY = "" : YSN_T_GAK = 0 : YSN_R_GAK = 0 : TAX_HSU_FL = 0
        End Sub

        ''' <summary>
        ''' MemberwiseClone copies every field. All of them are strings, integers or decimals, so
        ''' changing the clone does not touch the original.
        ''' </summary>
        Public Function Clone() As typFK20Saiken
            Return CType(MemberwiseClone(), typFK20Saiken)
        End Function
    End Class

    ''' <summary>
    ''' Fills the amounts of PO_Saiken for the slip date: receivable = opening balance (M63_SEQSK_ZAN) + posted sales and receipts after it up to the date;
    ''' bills = received bills (D72 TEG_YMD) due after the date; payable = the same for the offset supplier (M64_SIHSK_ZAN, R21_SIRSHA). 0 or -255.
    ''' </summary>
    Public Function CalcTokskSaiken(ByVal PI_DenYmd As String, ByRef PO_Saiken As typFK20Saiken, ByRef PO_ErrMsg As String) As Integer
        ' Spaces and slashes are removed so that the date compares as plain digit text against the
        ' DEN_YMD and TEG_YMD columns.
        Dim ymd As String = Replace(Trim(PI_DenYmd), "/", "")
        ' Shared FROM/WHERE text for posted R11 rows dated after the opening-balance date and up
        ' to @YMD. It refers to alias ZAN, so it works only inside a subquery over M63_SEQSK_ZAN.
        ' The LEFT JOIN lets class '6' rows count even with no C06_DENKU row, because the DN tests
        ' sit only in the other branch.
        Dim uri As String = "FROM R11_URINYUKN AS TUR LEFT JOIN C06_DENKU AS DN ON DN.KAISYA_CD = TUR.KAISYA_CD AND DN.DENKU_CD = TUR.DENKU_CD " &
                            "WHERE TUR.KAISYA_CD = ZAN.KAISYA_CD AND TUR.SEQSK_CD = ZAN.SEQSK_CD AND TUR.KEIJO_FL = 1 AND TUR.DEN_YMD > ZAN.ST_URZN_YMD AND TUR.DEN_YMD <= @YMD AND " &
                            "(TUR.DEN_BNR_CD = '6' OR ((TUR.DEN_BNR_CD = '5' OR RTRIM(TUR.DENKU_CD) IN ('961', '991')) AND DN.URIK_FUGO <> 0 AND DN.GENKAKE_FL = 1))"
        ' Four scalar subqueries in one row. ZAN is the opening balance plus those rows. JOGAI
        ' applies the same filter to the excluded receipt (class '6') or the excluded sales slip
        ' (other classes). TEG sums bill lines due after @YMD on receipts up to @YMD, leaving out
        ' the excluded receipt. SAIMU is the supplier's opening balance plus its posted purchase
        ' rows. Each outer ISNULL gives 0 when the balance master row is missing.
        Dim sql As String =
            "SELECT ISNULL((SELECT ZAN.ST_URZN_KIN + ISNULL((SELECT SUM(TUR.ZEIOFF + TUR.ZEI) " & uri & "), 0) FROM M63_SEQSK_ZAN AS ZAN WHERE ZAN.KAISYA_CD = @K AND ZAN.SEQSK_CD = @SEQ), 0) AS ZAN, " &
            "ISNULL((SELECT ISNULL((SELECT SUM(TUR.ZEIOFF + TUR.ZEI) " & uri & " AND ((TUR.DEN_BNR_CD = '6' AND TUR.DATA_NO = @JNYK) OR (TUR.DEN_BNR_CD <> '6' AND TUR.DATA_NO = @JURI))), 0) " &
            "FROM M63_SEQSK_ZAN AS ZAN WHERE ZAN.KAISYA_CD = @K AND ZAN.SEQSK_CD = @SEQ), 0) AS JOGAI, " &
            "ISNULL((SELECT SUM(B.KIN) FROM D72_NYUKN_BD AS B INNER JOIN D71_NYUKN_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO " &
            "WHERE B.KAISYA_CD = @K AND H.SEQSK_CD = @SEQ AND H.DATA_NO <> @JNYK AND H.DEN_YMD <= @YMD AND B.TEG_YMD <> '' AND B.TEG_YMD > @YMD), 0) AS TEG, " &
            "ISNULL((SELECT ZAN.ST_KAZN_KIN + ISNULL((SELECT SUM(TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI) FROM R21_SIRSHA AS TUR " &
            "INNER JOIN C06_DENKU AS DN ON DN.KAISYA_CD = TUR.KAISYA_CD AND DN.DENKU_CD = TUR.DENKU_CD AND DN.KAIK_FUGO <> 0 AND DN.GENKAKE_FL = 1 " &
            "WHERE TUR.KAISYA_CD = ZAN.KAISYA_CD AND TUR.SIHSK_CD = ZAN.SIHSK_CD AND TUR.KEIJO_FL = 1 AND TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND TUR.DEN_YMD <= @YMD AND " &
            "(TUR.DEN_BNR_CD IN ('1', '3') OR RTRIM(TUR.DENKU_CD) IN ('965', '995'))), 0) FROM M64_SIHSK_ZAN AS ZAN WHERE ZAN.KAISYA_CD = @K AND ZAN.SIHSK_CD = @SIR), 0) AS SAIMU"
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm(sql, ds, "@K", gstrKaiCd, "@SEQ", PO_Saiken.SeqskCd, "@SIR", PO_Saiken.SousaiSirskCd, "@YMD", ymd,
                                      "@JURI", PO_Saiken.JogaiUriDataNo, "@JNYK", PO_Saiken.JogaiNykDataNo) < 0 Then
            PO_ErrMsg = "得意先債権情報の取得に失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        With ds.Tables(0).Rows(0)
            PO_Saiken.UrikkZan = CDec(.Item("ZAN"))
            ' Example: ZAN 500,000 and JOGAI 30,000 give 470,000.
            PO_Saiken.UrikkZan_Other = PO_Saiken.UrikkZan - CDec(.Item("JOGAI"))
            PO_Saiken.MiotiUkete = CDec(.Item("TEG"))
            PO_Saiken.KaikkSaimu = CDec(.Item("SAIMU"))
        End With
        PO_Saiken.UrikkSaiken = PO_Saiken.UrikkZan + PO_Saiken.MiotiUkete
        ' Continuing the example: 200,000 in bills gives UrikkSaiken 700,000, and a 150,000
        ' payable gives JunUrikkSaiken 550,000.
        PO_Saiken.JunUrikkSaiken = PO_Saiken.UrikkSaiken - PO_Saiken.KaikkSaimu
        Return 0
    End Function
End Module
