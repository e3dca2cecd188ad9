Module MDL_C30_001
    ''' <summary>掛売残高の設定: carries each billing customer's receivable (slips after ST_URZN_YMD up to m_DelSetlYmd) into M63_SEQSK_ZAN.</summary>
    Public Function SetSeqskZan(ByRef PO_ErrMsg As String) As Integer
        ' Slips with DEN_BNR_CD '6' always count; those with '5' or DENKU_CD 961 or 991 count only
        ' when their C06_DENKU row has nonzero URIK_FUGO and GENKAKE_FL 1.
        Return Kurikosi("UPDATE M63_SEQSK_ZAN SET ST_URZN_KIN = ST_URZN_KIN + ISNULL((SELECT SUM(TUR.ZEIOFF + TUR.ZEI) FROM R11_URINYUKN AS TUR " &
                        "LEFT JOIN C06_DENKU AS DN ON DN.KAISYA_CD = TUR.KAISYA_CD AND DN.DENKU_CD = TUR.DENKU_CD " &
                        "WHERE TUR.KAISYA_CD = M63_SEQSK_ZAN.KAISYA_CD AND TUR.SEQSK_CD = M63_SEQSK_ZAN.SEQSK_CD AND TUR.KEIJO_FL = 1 AND " &
                        "TUR.DEN_YMD > M63_SEQSK_ZAN.ST_URZN_YMD AND TUR.DEN_YMD <= @YMD AND (TUR.DEN_BNR_CD = '6' OR " &
                        "((TUR.DEN_BNR_CD = '5' OR RTRIM(TUR.DENKU_CD) IN ('961', '991')) AND DN.URIK_FUGO <> 0 AND DN.GENKAKE_FL = 1))), 0), " &
                        "ST_URZN_YMD = @YMD WHERE KAISYA_CD = @KAISYA_CD AND ST_URZN_YMD < @YMD", "掛売残高の設定に失敗しました。", PO_ErrMsg)
    End Function

    ''' <summary>掛買残高の設定: carries each payee's payable (slips after ST_KAZN_YMD up to m_DelSetlYmd) into M64_SIHSK_ZAN.</summary>
    Public Function SetSihskZan(ByRef PO_ErrMsg As String) As Integer
        Return Kurikosi("UPDATE M64_SIHSK_ZAN SET ST_KAZN_KIN = ST_KAZN_KIN + ISNULL((SELECT SUM(TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI) FROM R21_SIRSHA AS TUR " &
                        "INNER JOIN C06_DENKU AS DN ON DN.KAISYA_CD = TUR.KAISYA_CD AND DN.DENKU_CD = TUR.DENKU_CD AND DN.KAIK_FUGO <> 0 AND DN.GENKAKE_FL = 1 " &
                        "WHERE TUR.KAISYA_CD = M64_SIHSK_ZAN.KAISYA_CD AND TUR.SIHSK_CD = M64_SIHSK_ZAN.SIHSK_CD AND TUR.KEIJO_FL = 1 AND " &
                        "TUR.DEN_YMD > M64_SIHSK_ZAN.ST_KAZN_YMD AND TUR.DEN_YMD <= @YMD AND " &
                        "(TUR.DEN_BNR_CD IN ('1', '3') OR RTRIM(TUR.DENKU_CD) IN ('965', '995'))), 0), " &
                        "ST_KAZN_YMD = @YMD WHERE KAISYA_CD = @KAISYA_CD AND ST_KAZN_YMD < @YMD", "掛買残高の設定に失敗しました。", PO_ErrMsg)
    End Function

    Private Function Kurikosi(ByVal PI_Sql As String, ByVal PI_Msg As String, ByRef PO_ErrMsg As String) As Integer
        If gcnnMain.RunSqlPrm(PI_Sql, 0, "@YMD", m_DelSetlYmd, "@KAISYA_CD", gstrKaiCd) < 0 Then
            PO_ErrMsg = PI_Msg & vbCrLf & gcnnMain.ErrorMessage
            Return -255
        End If
        Return 0
    End Function
End Module
