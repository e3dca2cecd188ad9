''' <summary>伝票設定: g_Settei の表示・機能の項目を切り替える（保存は呼出元）</summary>
Public Class FRM_D01_005
    Public Sub New()
        InitializeComponent()
        With g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1 : clbHyoji.Items.Add(.Hyoji_ItemName(i), .Hyoji_ItemValue(i)) : Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1 : clbKinou.Items.Add(.Kinou_ItemName(i), .Kinou_ItemValue(i)) : Next
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1 : .Hyoji_ItemValue(i) = clbHyoji.GetItemChecked(i) : Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1 : .Kinou_ItemValue(i) = clbKinou.GetItemChecked(i) : Next
        End With
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
