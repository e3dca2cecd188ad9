''' <summary>
''' Entry point and shared state for the M52 product registration program. Main sets the program ID
''' and initialises FK01. Only on a zero result does it log startup, run FRM_M52_001 until that form
''' closes and then call FK01_Finalize; otherwise it shows FK01's message if there is one. The forms
''' share this module's public fields. m_kengenAdd, m_kengenEdt and m_kengenDel decide which grid
''' cells are unlocked. SetSpdDefine fills m_itiranColList and m_itiranColHyojiOff, and the column
''' selection form reads m_itiranColList and replaces m_itiranColSelect with the ticked items.
''' </summary>
Module MDL_M52_Main
    Public Const C_MSGBOX_TITLE As String = "商品登録"
    Public Const C_PG_ID As String = "M52"

    ''' <summary>一覧の列(列番号と見出し)</summary>
    Public Structure typItiranItem
        Dim itemId As Integer
        Dim itemNm As String

        Public Sub Initialize(ByVal PI_Id As Integer, ByVal PI_Nm As String)
            itemId = PI_Id : itemNm = PI_Nm
        End Sub
    End Structure

    Public m_clsHin As CLS_M52_Hin
    Public m_clsKazei As CLS_M01_Kazei
    Public m_clsHinBnr As CLS_M51_HinBnr
    Public m_kengenHyj, m_kengenAdd, m_kengenEdt, m_kengenDel As Boolean
    Public m_itiranColList, m_itiranColHyojiOff, m_itiranColSelect As List(Of typItiranItem)
    Public m_listGenkaHou As New List(Of MstDef.gtypValList), m_listHinSyu As New List(Of MstDef.gtypValList), m_listIdleValidKbn As New List(Of MstDef.gtypValList)
    Public m_listJisyaTasyaFl As New List(Of MstDef.gtypValList), m_listKakerituYouhi As New List(Of MstDef.gtypValList), m_listKazeiSir As New List(Of MstDef.gtypValList)
    Public m_listKazeiUri As New List(Of MstDef.gtypValList), m_listKizaiFl As New List(Of MstDef.gtypValList), m_listKngHsuFl As New List(Of MstDef.gtypValList)
    Public m_listNouhinPrinFl As New List(Of MstDef.gtypValList), m_listSiyoKbn As New List(Of MstDef.gtypValList), m_listTanaHou As New List(Of MstDef.gtypValList)
    Public m_listTanpinFl As New List(Of MstDef.gtypValList), m_listZaikoYouhi As New List(Of MstDef.gtypValList)

    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_M52_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
