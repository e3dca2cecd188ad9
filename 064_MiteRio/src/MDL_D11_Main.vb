''' <summary>
''' Holds the sales-entry program's constants and shared state, and starts the program. Main sets
''' the program ID and initializes the common FK01 layer. It then runs FRM_D11_001 until that form
''' closes and finalizes FK01 afterward. The program's dialogs read and write g_Settei,
''' g_CopySetting and g_TotalByZeirit directly rather than passing values between each other.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "売上入力"
    Public Const C_PG_ID As String = "D11"

    Public g_sMemo As String = ""
    Public g_TotalByZeirit As New List(Of gtypTotalByZeirit)
    Public g_Settei As typSettei
    Public g_CopySetting As typCopySetting

    ''' <summary>Display (伝票レイアウト) and function (機能選択) settings, keyed by their names in the running info.</summary>
    Public Structure typSettei
        Dim Hyoji_ItemName, Kinou_ItemName As List(Of String)
        Dim Hyoji_ItemValue, Kinou_ItemValue As List(Of Boolean)
        Dim FromFontSize As Single
        Public Sub Initialize()
            Hyoji_ItemName = New List(Of String)({"締日区分", "住所", "保証請求", "御担当", "件名", "取引先", "摘要", "メモ", "明細_原価", "明細_数量", "明細_単位", "明細_仕入先", "内税表示", "外税額表示", "明細_課税区分"})
            Kinou_ItemName = New List(Of String)({"品名一覧入力", "登録時伝票No表示"})
            ' Every display item starts on and every function item starts off, with one value per
            ' name at the same index.
            Hyoji_ItemValue = Hyoji_ItemName.ConvertAll(Function(s) True)
            Kinou_ItemValue = Kinou_ItemName.ConvertAll(Function(s) False)
            FromFontSize = 9
        End Sub
    End Structure

    Public Structure typCopySetting
        Dim Old_DATA_NO As Integer
        Dim Old_TOKSK_CD, Old_TOKSK_NM1, Old_TOKSK_NM2, Old_SEQSK_CD, New_TOKSK_CD, New_TOKSK_NM1, New_TOKSK_NM2 As String
    End Structure

    <STAThread>
    Sub Main()
        Dim strMsg As String = ""
        Application.EnableVisualStyles()
        gstrPgID = C_PG_ID
        If FK01.FK01_Initialize(True, strMsg) = 0 Then
            FK01.FK01_WriteOpeLog("起動", "")
            Application.Run(New FRM_D11_001)
            FK01.FK01_Finalize()
        ElseIf strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Module
