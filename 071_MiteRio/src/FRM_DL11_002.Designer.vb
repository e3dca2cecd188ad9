<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_DL11_002
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.chkSortTokskCd = New Ctl_ColorCheck()
        Me.chkSokudenPreviewOn = New Ctl_ColorCheck()
        Me.chkInjiKubunKisai = New Ctl_ColorCheck()
        Me.chkInjiTaxInvoiceNo = New Ctl_ColorCheck()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.chkSortTokskCd.Location = New Point(20, 15) : Me.chkSortTokskCd.Size = New Size(300, 22) : Me.chkSortTokskCd.Name = "chkSortTokskCd" : Me.chkSortTokskCd.Text = "得意先コード順に発行する"
        Me.chkSokudenPreviewOn.Location = New Point(20, 45) : Me.chkSokudenPreviewOn.Size = New Size(300, 22) : Me.chkSokudenPreviewOn.Name = "chkSokudenPreviewOn" : Me.chkSokudenPreviewOn.Text = "速伝時にプレビューを自動表示する"
        Me.chkInjiKubunKisai.Location = New Point(20, 75) : Me.chkInjiKubunKisai.Size = New Size(300, 22) : Me.chkInjiKubunKisai.Name = "chkInjiKubunKisai" : Me.chkInjiKubunKisai.Text = "消費税欄を記載する"
        Me.chkInjiTaxInvoiceNo.Location = New Point(20, 105) : Me.chkInjiTaxInvoiceNo.Size = New Size(300, 22) : Me.chkInjiTaxInvoiceNo.Name = "chkInjiTaxInvoiceNo" : Me.chkInjiTaxInvoiceNo.Text = "登録番号を印字する"
        Me.btnOk.Location = New Point(150, 140) : Me.btnOk.Size = New Size(80, 30) : Me.btnOk.Name = "btnOk" : Me.btnOk.Text = "OK"
        Me.btnCancel.Location = New Point(240, 140) : Me.btnCancel.Size = New Size(80, 30) : Me.btnCancel.Name = "btnCancel" : Me.btnCancel.Text = "キャンセル" : Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.FromArgb(240, 245, 240)
        Me.ClientSize = New Size(340, 185)
        Me.Controls.AddRange(New Control() {Me.chkSortTokskCd, Me.chkSokudenPreviewOn, Me.chkInjiKubunKisai, Me.chkInjiTaxInvoiceNo, Me.btnOk, Me.btnCancel})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_DL11_002"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents chkSortTokskCd As Ctl_ColorCheck
    Friend WithEvents chkSokudenPreviewOn As Ctl_ColorCheck
    Friend WithEvents chkInjiKubunKisai As Ctl_ColorCheck
    Friend WithEvents chkInjiTaxInvoiceNo As Ctl_ColorCheck
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
End Class
