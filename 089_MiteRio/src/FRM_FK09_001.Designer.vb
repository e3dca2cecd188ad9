<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK09_001
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstCol As CheckedListBox
    Friend WithEvents txtFileName As TextBox
    Friend WithEvents grpText As GroupBox
    Friend WithEvents chkColTitle As CheckBox
    Friend WithEvents chkKakomi As CheckBox
    Friend WithEvents rdoComma As RadioButton
    Friend WithEvents rdoTab As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    Private Sub InitializeComponent()
        lstCol = New CheckedListBox With {.Name = "lstCol", .Location = New Point(12, 12), .Size = New Size(300, 260), .CheckOnClick = True}
        txtFileName = New TextBox With {.Name = "txtFileName", .Location = New Point(12, 280), .Size = New Size(300, 20)}
        grpText = New GroupBox With {.Name = "grpText", .Text = "テキスト", .Location = New Point(12, 306), .Size = New Size(300, 70)}
        chkColTitle = New CheckBox With {.Name = "chkColTitle", .Text = "列名を出力", .Location = New Point(10, 18), .AutoSize = True, .Checked = True}
        chkKakomi = New CheckBox With {.Name = "chkKakomi", .Text = """で囲む", .Location = New Point(150, 18), .AutoSize = True, .Checked = True}
        rdoComma = New RadioButton With {.Name = "rdoComma", .Text = "カンマ区切り", .Location = New Point(10, 42), .AutoSize = True, .Checked = True}
        rdoTab = New RadioButton With {.Name = "rdoTab", .Text = "タブ区切り", .Location = New Point(150, 42), .AutoSize = True}
        grpText.Controls.AddRange({chkColTitle, chkKakomi, rdoComma, rdoTab})
        btnOK = New Button With {.Name = "btnOK", .Text = "出力", .Location = New Point(156, 384), .Size = New Size(75, 25)}
        btnCancel = New Button With {.Name = "btnCancel", .Text = "キャンセル", .Location = New Point(237, 384), .Size = New Size(75, 25), .DialogResult = DialogResult.Cancel}
        ClientSize = New Size(324, 420)
        Controls.AddRange({lstCol, txtFileName, grpText, btnOK, btnCancel})
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        Name = "FRM_FK09_001"
    End Sub

End Class
