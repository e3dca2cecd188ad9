Module MDL_F21_001
    Public Const C_MSGBOX_TITLE As String = "弥生仕訳作成"
    Public Const C_PG_ID As String = "F21"

    Public Structure gtypSiwakeRec
        Public KESSAN, SIKIBETU_FL, DENPYO_NO, DENPYO_YMD, KARI_KMK, KARI_HJO, KARI_BMN, KARI_ZEIKBN, KARI_GAK, KARI_ZEI, KASI_KMK, KASI_HJO, KASI_BMN, KASI_ZEIKBN, KASI_GAK, KASI_ZEI, TEKIYOU, BANGOU, KIJITU, TORI_TYPE, SEISEIMOTO, MEMO, FUSEN1, FUSEN2, TYOUSEI As String
    End Structure

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_F21_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
