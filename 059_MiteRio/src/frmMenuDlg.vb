''' <summary>The plain frame of the dialogs that the menu opens with ShowDialog: a caption and a close button at the bottom right.</summary>
Public Class frmMenuDlg
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal PI_Text As String, Optional ByVal PI_Width As Integer = 300, Optional ByVal PI_Height As Integer = 160)
        Dim btnEnd As New Button
        Me.SuspendLayout()
        btnEnd.Name = "btnEnd"
        btnEnd.Text = "閉じる"
        btnEnd.DialogResult = DialogResult.Cancel
        btnEnd.Bounds = New Rectangle(PI_Width - 100, PI_Height - 40, 90, 28)
        Me.Controls.Add(btnEnd)
        Me.CancelButton = btnEnd
        Me.ClientSize = New Size(PI_Width, PI_Height)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = PI_Text
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>The company dialogs' layout: a caption over the company list (lstKaisya), and the dialog's button under it.</summary>
    Protected Sub LayOutKaisyaList(ByVal PI_Caption As String, ByVal PI_List As ListBox, ByVal PI_Button As Button, ByVal PI_ButtonName As String, ByVal PI_ButtonText As String)
        PI_List.Name = "lstKaisya"
        PI_List.Bounds = New Rectangle(10, 32, 340, 216)
        PI_Button.Name = PI_ButtonName
        PI_Button.Text = PI_ButtonText
        PI_Button.Bounds = New Rectangle(160, 260, 90, 28)
        Me.Controls.AddRange(New Control() {New Label With {.Text = PI_Caption, .Bounds = New Rectangle(10, 10, 200, 20)}, PI_List, PI_Button})
        Me.ActiveControl = PI_List
    End Sub

    ''' <summary>
    ''' Asks PI_Question (then よろしいですか？); on Yes deletes PI_KaisyaCd's rows, in one transaction, from the tables
    ''' holding KAISYA_CD that PI_Tables keeps, and says how it went. True when deleted.
    ''' </summary>
    Protected Function DeleteKaisyaData(ByVal PI_Title As String, ByVal PI_Question As String, ByVal PI_KaisyaCd As String, ByVal PI_Tables As Predicate(Of String)) As Boolean
        Dim strMsg As String = ""
        Dim lstTables As List(Of String) = Nothing
        If MessageBox.Show(PI_Question & vbCrLf & "よろしいですか？", PI_Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return False
        End If
        Me.Cursor = Cursors.WaitCursor
        If GetKaisyaTables(lstTables, strMsg) = 0 Then DeleteKaisyaRows(PI_KaisyaCd, lstTables.FindAll(PI_Tables), strMsg)
        Me.Cursor = Cursors.Default
        If strMsg <> "" Then
            MessageBox.Show(strMsg, PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        MessageBox.Show("削除しました。", PI_Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return True
    End Function
End Class
