''' <summary>
''' Main enables visual styles and stores the program ID in gstrPgID before calling FK01_Initialize.
''' Only a zero result writes the start log, runs FRM_M32_001 until that form closes, and then calls
''' FK01_Finalize. A nonzero result shows a message box titled C_MSGBOX_TITLE, but only when
''' initialisation returned message text. The module also holds state shared by the forms:
''' permission and availability flags, three class instances, and value lists that each start empty.
''' </summary>
Module MDL_M32_Main
    Public Const C_MSGBOX_TITLE As String = "得意先登録"
    Public Const C_PG_ID As String = "M32"
    Public Const defOK As Integer = 0

    Public m_clsToksk As CLS_M32_Toksk
    Public m_clsTokskBnr As CLS_M31_TokskBnr
    Public m_clsKaisyu As CLS_M23_Kaisyu

    Public m_kengenHyj, m_kengenAdd, m_kengenEdt, m_kengenDel As Boolean
    Public m_canUseYayoi, m_canUseBugyo_i, m_canUseDaijin As Boolean

    Public m_listTokskSyubetu, m_listTaxProcFl, m_listTaxGenbaBetu, m_listGenkakeFl, m_listTaxHsuFl, m_listKngHsuFl As New List(Of MstDef.gtypValList)
    Public m_listTkaSyurui, m_listTkaSyuruiRent, m_listTkaSyuruiKihon, m_listNhnPrnFl, m_listNhnSeqPrnFl, m_listHikitoriPrnFl As New List(Of MstDef.gtypValList)
    Public m_listKensyuPrnFl, m_listSekPrnFl, m_listHosyoSeqFl, m_listTesuuryoFl, m_listSeqSiyoKbn, m_listSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listJidoHikiKozaFl, m_listJidoKozaSyu As New List(Of MstDef.gtypValList)

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_M32_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
