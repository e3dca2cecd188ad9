''' <summary>
''' Starts the order-entry program. Main sets the program ID, initializes the shared framework,
''' writes a start-up log entry, runs the order form until it closes, and then finalizes. The module
''' also holds the process-wide state that the order screens and dialogs share: the business
''' classes, the customer records, the tax lists, and the settings and copy structures.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "受注入力"
    Public Const C_PG_ID As String = "D06"
    Public Const RTN_NG_RECONFIRM As Integer = DEF_LOCK_ERR_100
    Public Const RTN_NG_LOCK As Integer = DEF_LOCK_ERR_150
    Public Const RTN_NODATA As Integer = C_NOTFOUND

    Public g_clsJyu As CLS_D06_Jyu
    Public g_clsUri As CLS_D11_Uri
    Public g_clsSyukka As CLS_D08_Syukka
    Public g_clsTok As CLS_M32_Toksk
    Public g_clsKaisyu As CLS_M23_Kaisyu
    Public g_Toksk, g_Seqsk As CLS_M32_Toksk.gtypToksk
    Public g_GenbaRec As FK02.gtypGenba_Rec
    Public g_Kazei() As MDL_FK14.gtypFK14Kazei
    Public g_DenkuUriAll() As FK07.gtypFK07Denku
    Public g_TotalByZeirit As New List(Of gtypTotalByZeirit)
    Public g_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs
    Public g_Settei As typSettei
    Public g_CopySetting As typCopySetting
    Public g_sMemo As String = ""
    Public g_sHinSyuCd_Zei As String = ""

    ''' <summary>Display (伝票レイアウト) and function (機能選択) settings, keyed by their names in the running info.</summary>
    Public Structure typSettei
        Dim Hyoji_ItemName, Kinou_ItemName As List(Of String)
        Dim Hyoji_ItemValue, Kinou_ItemValue As List(Of Boolean)
        Dim FromFontSize As Single
        ''' <summary>
        ''' A new structure's lists are Nothing until Initialize runs.
        ''' </summary>
        Public Sub Initialize()
            Hyoji_ItemName = New List(Of String)({"締日区分", "住所", "納品担当", "登録番号", "御担当", "件名", "摘要", "メモ", "完了日付", "ファイル添付",
                "明細_マスタ名", "明細_数量", "明細_金額", "明細_摘要と備考", "明細_0/F", "明細_入数", "明細_原価", "明細_原価粗利益", "明細_粗利益率", "明細_消費税", "明細_商品毎税区分"})
            Kinou_ItemName = New List(Of String)({"得意先自動参照", "登録時受注No表示"})
            ' Each value list is built from its name list, so the two match by index; every
            ' display item starts on and every function item starts off.
            Hyoji_ItemValue = Hyoji_ItemName.ConvertAll(Function(s) True)
            Kinou_ItemValue = Kinou_ItemName.ConvertAll(Function(s) False)
            FromFontSize = 9
        End Sub
    End Structure

    Public Structure typCopySetting
        Dim Old_JDATA_NO As Integer
        Dim Old_TOKSK_CD, Old_TOKSK_NM1, Old_TOKSK_NM2, New_TOKSK_CD, New_TOKSK_NM1, New_TOKSK_NM2 As String
    End Structure

    ''' <summary>
    ''' Windows Forms needs the main thread in single-threaded apartment mode.
    ''' </summary>
    <STAThread>
    Sub Main()
        Dim strMsg As String = ""
        gstrPgID = C_PG_ID
        ' If start-up fails, a message is shown only when one was returned, and neither the log
        ' entry nor the form follows.
        If FK01_Initialize(True, strMsg) <> 0 Then
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        FK01_WriteOpeLog("起動", "")
        ' Run blocks until the form closes, so FK01_Finalize runs only after the screen is gone.
        Application.Run(New FRM_D06_001)
        FK01_Finalize()
    End Sub
End Module

Partial Class FRM_D06_001
    Private Const C_CLASS_NAME As String = "FRM_D06_001."
End Class
