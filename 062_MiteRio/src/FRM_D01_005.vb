''' <summary>伝票設定: g_Settei の表示・機能の項目を切り替える（保存は呼出元）</summary>
Public Class FRM_D01_005
    Inherits FRM_COM01_DenSettei

    Public Sub New()
        ' The base form gets g_Settei's display and function name and value lists.
        MyBase.New(C_MSGBOX_TITLE, g_Settei.Hyoji_ItemName, g_Settei.Hyoji_ItemValue, g_Settei.Kinou_ItemName, g_Settei.Kinou_ItemValue)
    End Sub
End Class
