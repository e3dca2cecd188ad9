''' <summary>
''' テストデータ削除: deletes the processing company's slip data after a confirmation, leaving its
''' masters and settings. Slip data are the tables that hold KAISYA_CD and are named D (slips and
''' their logs) or R (the results posted from them), the groups the data deletion C30 removes together.
''' </summary>
Public Class frmDelDenData : Inherits frmMenuDlg
    Private Const C_MSGBOX_TITLE As String = "テストデータ削除"

    Private WithEvents btnDel As New Button

    Public Sub New()
        MyBase.New("テストデータ削除", 400, 160)
        Dim lblMsg As New Label With {.Name = "lblMsg", .Bounds = New Rectangle(10, 10, 380, 60)}
        lblMsg.Text = "処理会社「" & gstrKaiCd & "　" & gstrKaiMei & "」の伝票データを全て削除します。" & vbCrLf & "マスタと設定は残ります。"
        btnDel.Name = "btnDel"
        btnDel.Text = "削除"
        btnDel.Bounds = New Rectangle(200, 120, 90, 28)
        Me.Controls.AddRange(New Control() {lblMsg, btnDel})
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If DeleteKaisyaData(C_MSGBOX_TITLE, "処理会社「" & gstrKaiCd & "　" & gstrKaiMei & "」の伝票データを全て削除します。", gstrKaiCd,
                            Function(t) t.StartsWith("D") OrElse t.StartsWith("R")) Then
            Me.Close()
        End If
    End Sub
End Class
