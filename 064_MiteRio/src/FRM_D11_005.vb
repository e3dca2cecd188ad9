''' <summary>伝票設定: g_Settei の表示・機能の項目を切り替え、表示設定を運用情報に保存する</summary>
Public Class FRM_D11_005
    Inherits FRM_COM01_DenSettei

    Public Sub New()
        ' Passes the g_Settei lists themselves, and Saved reads the same lists back.
        MyBase.New(C_MSGBOX_TITLE, g_Settei.Hyoji_ItemName, g_Settei.Hyoji_ItemValue, g_Settei.Kinou_ItemName, g_Settei.Kinou_ItemValue)
    End Sub

    Protected Overrides Sub Saved()
        With g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                ' Writes one entry per display item, as 1 or 0. The key is the input user when
                ' gunyHYOJI_SETTEI_TANTO is Ari, and 9999 otherwise.
                FK01_WriteUnyoInfo(C_PG_ID, If(gunyHYOJI_SETTEI_TANTO = genmKyokaKbn.Ari, gstrInpMan, "9999"), .Hyoji_ItemName(i), If(.Hyoji_ItemValue(i), "1", "0"))
            Next
        End With
    End Sub
End Class
