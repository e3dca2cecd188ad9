''' <summary>
''' 会社データ削除: deletes the chosen company's rows from every table that holds KAISYA_CD, after a
''' confirmation. The processing company is not offered.
''' </summary>
Public Class frmDelKaisyaData : Inherits frmMenuDlg
    Private Const C_MSGBOX_TITLE As String = "会社データ削除"

    Private WithEvents btnDel As New Button
    Private lstKaisya As New ListBox
    Private m_lstKaisyaCd As New List(Of String)

    Public Sub New()
        MyBase.New("会社データ削除", 360, 300)
        Dim lblKaisya As New Label With {.Text = "削除する会社", .Bounds = New Rectangle(10, 10, 200, 20)}
        lstKaisya.Name = "lstKaisya"
        lstKaisya.Bounds = New Rectangle(10, 32, 340, 216)
        btnDel.Name = "btnDel"
        btnDel.Text = "削除"
        btnDel.Bounds = New Rectangle(160, 260, 90, 28)
        Me.Controls.AddRange(New Control() {lblKaisya, lstKaisya, btnDel})
        Me.ActiveControl = lstKaisya
    End Sub

    Private Sub frmDelKaisyaData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        If gcnnMain.ExecuteAdapterPrm("SELECT KAISYA_CD, KAISYA_NM FROM M02_KAISYA WHERE KAISYA_CD <> @KAISYA_CD ORDER BY KAISYA_CD", ds, "@KAISYA_CD", gstrKaiCd) < 0 Then
            MessageBox.Show("会社マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        For Each dr As DataRow In ds.Tables(0).Rows
            m_lstKaisyaCd.Add(Trim(dr("KAISYA_CD")))
            lstKaisya.Items.Add(Trim(dr("KAISYA_CD")) & "　" & Trim(dr("KAISYA_NM")))
        Next
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        Dim strMsg As String = ""
        Dim lstTables As List(Of String) = Nothing
        Dim intIdx As Integer = lstKaisya.SelectedIndex
        If intIdx < 0 Then Exit Sub
        If MessageBox.Show("会社「" & lstKaisya.Items(intIdx).ToString & "」のデータを全て削除します。" & vbCrLf & "よろしいですか？",
                           C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        If GetKaisyaTables(lstTables, strMsg) = 0 AndAlso DeleteKaisyaRows(m_lstKaisyaCd(intIdx), lstTables, strMsg) = 0 Then
            m_lstKaisyaCd.RemoveAt(intIdx)
            lstKaisya.Items.RemoveAt(intIdx)
        End If
        Me.Cursor = Cursors.Default
        If strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show("削除しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
