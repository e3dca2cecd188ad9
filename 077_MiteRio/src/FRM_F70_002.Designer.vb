<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_F70_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboTaisyo As System.Windows.Forms.ComboBox
    Friend WithEvents lvwRireki As System.Windows.Forms.ListView

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.cboTaisyo = New System.Windows.Forms.ComboBox()
        Me.lvwRireki = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        Me.cboTaisyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaisyo.Location = New System.Drawing.Point(12, 12)
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.Size = New System.Drawing.Size(200, 20)
        Me.lvwRireki.Location = New System.Drawing.Point(12, 40)
        Me.lvwRireki.Name = "lvwRireki"
        Me.lvwRireki.Size = New System.Drawing.Size(760, 400)
        Me.lvwRireki.View = System.Windows.Forms.View.Details
        Me.lvwRireki.Columns.Add("日時・入力者", 240)
        Me.lvwRireki.Columns.Add("対象", 200)
        Me.lvwRireki.Columns.Add("内容", 300)
        Me.ClientSize = New System.Drawing.Size(784, 452)
        Me.Controls.Add(Me.cboTaisyo)
        Me.Controls.Add(Me.lvwRireki)
        Me.Name = "FRM_F70_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "コード変更履歴"
        Me.ResumeLayout(False)
    End Sub
End Class
