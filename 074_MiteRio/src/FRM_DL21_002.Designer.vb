<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_DL21_002
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.chkSortSirskCd = New Ctl_ColorCheck()
        Me.chkSokudenPreviewOn = New Ctl_ColorCheck()
        Me.chkKoteiInjiNoukiYmd = New Ctl_ColorCheck()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.chkSortSirskCd.Location = New Point(20, 15) : Me.chkSortSirskCd.Size = New Size(300, 22) : Me.chkSortSirskCd.Name = "chkSortSirskCd" : Me.chkSortSirskCd.Text = "仕入先コード順に発行する"
        Me.chkSokudenPreviewOn.Location = New Point(20, 45) : Me.chkSokudenPreviewOn.Size = New Size(300, 22) : Me.chkSokudenPreviewOn.Name = "chkSokudenPreviewOn" : Me.chkSokudenPreviewOn.Text = "速伝時にプレビューを自動表示する"
        Me.chkKoteiInjiNoukiYmd.Location = New Point(20, 75) : Me.chkKoteiInjiNoukiYmd.Size = New Size(300, 22) : Me.chkKoteiInjiNoukiYmd.Name = "chkKoteiInjiNoukiYmd" : Me.chkKoteiInjiNoukiYmd.Text = "納期日を印字する"
        Me.btnOk.Location = New Point(150, 110) : Me.btnOk.Size = New Size(80, 30) : Me.btnOk.Name = "btnOk" : Me.btnOk.Text = "OK"
        Me.btnCancel.Location = New Point(240, 110) : Me.btnCancel.Size = New Size(80, 30) : Me.btnCancel.Name = "btnCancel" : Me.btnCancel.Text = "キャンセル" : Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.ClientSize = New Size(340, 155)
        Me.Controls.AddRange(New Control() {Me.chkSortSirskCd, Me.chkSokudenPreviewOn, Me.chkKoteiInjiNoukiYmd, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL21_002"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents chkSortSirskCd As Ctl_ColorCheck
    Friend WithEvents chkSokudenPreviewOn As Ctl_ColorCheck
    Friend WithEvents chkKoteiInjiNoukiYmd As Ctl_ColorCheck
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
