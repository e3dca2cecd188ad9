<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LS10_001
    Inherits MiteRio.FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.txtSimeYmd = New Ctl_GcColorText(Me.components)
        Me.lvwSihsk = New System.Windows.Forms.ListView()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        Me.lblFrmTitle.Text = "支払締切処理"
        Me.btnF5.Text = "実行"
        Me.pnl1.Controls.Add(Me.lvwSihsk)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlJoken.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSimeYmd, Me.txtSimeYmd})
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Size = New System.Drawing.Size(792, 40)
        Me.lblSimeYmd.Location = New System.Drawing.Point(12, 12)
        Me.lblSimeYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd.Text = "今回締日"
        Me.txtSimeYmd.Location = New System.Drawing.Point(105, 10)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.Size = New System.Drawing.Size(90, 19)
        Me.lvwSihsk.CheckBoxes = True
        Me.lvwSihsk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwSihsk.Name = "lvwSihsk"
        Me.lvwSihsk.View = System.Windows.Forms.View.Details
        Me.lvwSihsk.Columns.Add("支払先", 120)
        Me.lvwSihsk.Columns.Add("支払先略名", 300)
        Me.ClientSize = New System.Drawing.Size(792, 492)
        Me.Name = "FRM_LS10_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents pnlJoken As System.Windows.Forms.Panel
    Friend WithEvents lblSimeYmd As System.Windows.Forms.Label
    Friend WithEvents txtSimeYmd As Ctl_GcColorText
    Friend WithEvents lvwSihsk As System.Windows.Forms.ListView
End Class
