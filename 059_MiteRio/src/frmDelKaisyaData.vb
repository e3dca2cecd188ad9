''' <summary>
''' 会社データ削除: deletes the chosen company's rows from every table that holds KAISYA_CD, after a
''' confirmation. The processing company is not offered.
''' </summary>
Public Class frmDelKaisyaData : Inherits frmMenuDlg
    Private Const C_MSGBOX_TITLE As String = "会社データ削除"

    Private WithEvents btnDel As New Button
    Private lstKaisya As New ListBox
    ''' <summary>
    ''' Holds company codes in the same order as lstKaisya's items, so a list index picks the code.
    ''' Both lists must change together.
    ''' </summary>
    Private m_lstKaisyaCd As New List(Of String)

    Public Sub New()
        MyBase.New("会社データ削除", 360, 300)
        LayOutKaisyaList("削除する会社", lstKaisya, btnDel, "btnDel", "削除")
    End Sub

    Private Sub frmDelKaisyaData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        ' The processing company is left out of the query, so it can never be chosen for deletion.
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
        Dim intIdx As Integer = lstKaisya.SelectedIndex
        If intIdx < 0 Then Exit Sub
        ' Function(t) True keeps every KAISYA_CD table, so all of the company's rows go.
        If DeleteKaisyaData(C_MSGBOX_TITLE, "会社「" & lstKaisya.Items(intIdx).ToString & "」のデータを全て削除します。", m_lstKaisyaCd(intIdx), Function(t) True) Then
            ' Removing at the same index from both lists keeps them aligned after a deletion.
            m_lstKaisyaCd.RemoveAt(intIdx)
            lstKaisya.Items.RemoveAt(intIdx)
        End If
    End Sub
End Class
