<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C22_001
    Inherits FRM_COM01_001

    Private Sub InitializeComponent()
        Me.cboTaisyo = New ComboBox() : Me.txtFileNm = New TextBox() : Me.cboCharCode = New ComboBox()
        Me.cboSeparator = New ComboBox() : Me.cboErrType = New ComboBox() : Me.chkHeader = New CheckBox()
        Me.SuspendLayout()
        Dim y As Integer = 12
        For Each c As Control In New Control() {Me.cboTaisyo, Me.txtFileNm, Me.cboCharCode, Me.cboSeparator, Me.cboErrType, Me.chkHeader}
            Dim lbl As New Label With {.Location = New Point(12, y + 2), .Size = New Size(130, 20)}
            lbl.Text = {"取込対象", "取込ファイル", "文字コード", "区切り文字", "エラー時の取込", "見出し行"}((y - 12) \ 28)
            c.Location = New Point(150, y) : c.Size = New Size(If(c Is Me.txtFileNm, 600, 240), 20)
            If TypeOf c Is ComboBox Then CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList
            Me.pnl1.Controls.Add(lbl) : Me.pnl1.Controls.Add(c)
            y += 28
        Next
        Me.cboTaisyo.Name = "cboTaisyo" : Me.cboTaisyo.Items.AddRange({"受注", "売上"})
        Me.txtFileNm.Name = "txtFileNm"
        Me.cboCharCode.Name = "cboCharCode" : Me.cboCharCode.Items.AddRange({"Shift-JIS", "UTF-8"})
        Me.cboSeparator.Name = "cboSeparator" : Me.cboSeparator.Items.AddRange({"カンマ", "タブ"})
        Me.cboErrType.Name = "cboErrType" : Me.cboErrType.Items.AddRange({"正常な伝票のみ取込む", "エラーがあれば取込まない"})
        Me.chkHeader.Name = "chkHeader" : Me.chkHeader.Text = "1行目は見出し"
        Me.pnl1.Dock = DockStyle.Fill
        Me.btnF5.Text = "取込" : Me.btnF6.Text = "" : Me.btnF7.Text = "" : Me.btnF8.Text = "" : Me.btnF9.Text = "" : Me.btnF11.Text = ""
        Me.Name = "FRM_C22_001"
        Me.Text = "伝票インポート"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents cboTaisyo As ComboBox
    Friend WithEvents txtFileNm As TextBox
    Friend WithEvents cboCharCode As ComboBox
    Friend WithEvents cboSeparator As ComboBox
    Friend WithEvents cboErrType As ComboBox
    Friend WithEvents chkHeader As CheckBox
End Class
