''' <summary>
''' Starts the M42 program. Main initializes FK01, logs start-up, runs FRM_M42_001 as the main form,
''' and calls FK01_Finalize once that form closes. If initialization fails, its message is shown,
''' and nothing is shown when the message is empty. The module fields are shared state for the
''' program's forms. The value lists start empty, the class references start as Nothing, and the
''' permission flags start as False.
''' </summary>
Module MDL_M42_Main
    ''' <summary>
    ''' Message box title used by Main and FRM_M42_004.
    ''' </summary>
    Public Const C_MSGBOX_TITLE As String = "仕入先登録"
    Public Const C_PG_ID As String = "M42"

    Public m_clsSirsk As CLS_M42_Sirsk
    Public m_clsSirskBnr As CLS_M41_SirskBnr
    Public m_kengenHyj, m_kengenAdd, m_kengenEdt, m_kengenDel As Boolean
    Public m_canUseYayoi, m_canUseBugyo_i, m_canUseDaijin As Boolean
    Public m_listSirskSyubetu As New List(Of MstDef.gtypValList), m_listTaxProcFl As New List(Of MstDef.gtypValList), m_listGenkakeFl As New List(Of MstDef.gtypValList)
    Public m_listTaxHsuFl As New List(Of MstDef.gtypValList), m_listKngHsuFL As New List(Of MstDef.gtypValList), m_listTkaSyurui As New List(Of MstDef.gtypValList)
    Public m_listChuPrnFl As New List(Of MstDef.gtypValList), m_listTesuuryoFl As New List(Of MstDef.gtypValList), m_listSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listSihSiyoKbn As New List(Of MstDef.gtypValList), m_listFbFl As New List(Of MstDef.gtypValList), m_listFbKozaSyu As New List(Of MstDef.gtypValList)
    Public m_listFbTakoFl As New List(Of MstDef.gtypValList), m_listFbTesuryoFl As New List(Of MstDef.gtypValList), m_listFbFuriHouFl As New List(Of MstDef.gtypValList)

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_M42_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
