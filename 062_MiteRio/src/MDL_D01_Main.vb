''' <summary>
''' Holds the constants, shared state and startup of the entry program. The dialog forms read and
''' write g_Settei, g_CopySetting and g_TotalByZeirit directly, so these module fields carry data
''' between callers and dialogs. Main sets the program ID and initializes. It then logs the start,
''' runs the main form until it closes, and finalizes.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "見積入力"
    Public Const C_PG_ID As String = "D01"
    Public Const C_DENKU_CD_KURIKOSI As String = "C10", C_DENKU_CD_BUNKATU As String = "C12", C_DENKU_CD_RUIKEI As String = "C13"

    Public g_sMemo As String = ""
    Public g_TotalByZeirit As New List(Of gtypTotalByZeirit)
    Public g_Settei As typSettei
    Public g_CopySetting As typCopySetting

    ''' <summary>Positions in g_Settei.Hyoji_ItemValue.</summary>
    Public Enum d_Hyoji
        ''' <summary>
        ''' These values index the name list built in Initialize: for example, 9 is 明細_返却予定日 and 16
        ''' is 明細_仕入先.
        ''' </summary>
        HD_HEN_YOTEI_YMD = 9
        HD_KIHON_TANKA = 13
        HD_SIIRE_SAKI = 16
    End Enum

    ''' <summary>Display (伝票レイアウト) and function (機能選択) settings, keyed by their names in the running info.</summary>
    Public Structure typSettei
        Dim Hyoji_ItemName, Kinou_ItemName As List(Of String)
        Dim Hyoji_ItemValue, Kinou_ItemValue As List(Of Boolean)
        Dim FromFontSize As Single
        Public Sub Initialize()
            Hyoji_ItemName = New List(Of String)({"住所", "貴社担当", "御担当", "件名", "摘要", "メモ", "取引", "有効期限", "納入期限",
                "明細_返却予定日", "明細_配達区分", "明細_月数", "明細_保証日数", "明細_原価", "明細_基本料単価", "明細_基本料金額", "明細_仕入先", "明細_チェック"})
            Kinou_ItemName = New List(Of String)({"単価自動参照", "登録時見積No表示"})
            ' ConvertAll gives each value list the length and order of its name list, so one index
            ' reads both. Display items start as True and function items as False.
            Hyoji_ItemValue = Hyoji_ItemName.ConvertAll(Function(s) True)
            Kinou_ItemValue = Kinou_ItemName.ConvertAll(Function(s) False)
            FromFontSize = 9
        End Sub
    End Structure

    Public Structure typCopySetting
        Dim Old_MDATA_NO As Integer
        Dim Old_TOKSK_CD, Old_TOKSK_NM1, Old_TOKSK_NM2, New_TOKSK_CD, New_TOKSK_NM1, New_TOKSK_NM2 As String
    End Structure

    <STAThread>
    Sub Main()
        Dim strMsg As String = ""
        gstrPgID = C_PG_ID
        ' A failed initialization exits without logging or finalizing, and an empty message shows
        ' no box.
        If FK01_Initialize(True, strMsg) <> 0 Then
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        FK01_WriteOpeLog("起動", "")
        Application.Run(New FRM_D01_001)
        FK01_Finalize()
    End Sub
End Module
