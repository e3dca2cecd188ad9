<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F01_001
    Inherits FRM_COM01_001

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cboTaisyo = New System.Windows.Forms.ComboBox()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.nudIdLineNo = New System.Windows.Forms.NumericUpDown()
        Me.cboCharCode = New System.Windows.Forms.ComboBox()
        Me.cboSeparator = New System.Windows.Forms.ComboBox()
        Me.lvwItem = New System.Windows.Forms.ListView()
        Me.lblTaisyo = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.lblIdLineNo = New System.Windows.Forms.Label()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        CType(Me.nudIdLineNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTaisyo
        '
        Me.lblTaisyo.Name = "lblTaisyo"
        Me.lblTaisyo.Location = New System.Drawing.Point(12, 14)
        Me.lblTaisyo.Size = New System.Drawing.Size(90, 19)
        Me.lblTaisyo.Text = "対象マスタ"
        '
        'cboTaisyo
        '
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaisyo.Location = New System.Drawing.Point(110, 12)
        Me.cboTaisyo.Size = New System.Drawing.Size(200, 21)
        Me.cboTaisyo.TabIndex = 0
        '
        'lblFile
        '
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Location = New System.Drawing.Point(12, 44)
        Me.lblFile.Size = New System.Drawing.Size(90, 19)
        Me.lblFile.Text = "ファイル"
        '
        'txtFilePath
        '
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Location = New System.Drawing.Point(110, 42)
        Me.txtFilePath.Size = New System.Drawing.Size(600, 20)
        Me.txtFilePath.TabIndex = 1
        '
        'btnSansyo
        '
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Location = New System.Drawing.Point(716, 40)
        Me.btnSansyo.Size = New System.Drawing.Size(75, 23)
        Me.btnSansyo.TabIndex = 2
        Me.btnSansyo.Text = "参照"
        '
        'lblIdLineNo
        '
        Me.lblIdLineNo.Name = "lblIdLineNo"
        Me.lblIdLineNo.Location = New System.Drawing.Point(12, 74)
        Me.lblIdLineNo.Size = New System.Drawing.Size(90, 19)
        Me.lblIdLineNo.Text = "項目名行数"
        '
        'nudIdLineNo
        '
        Me.nudIdLineNo.Name = "nudIdLineNo"
        Me.nudIdLineNo.Location = New System.Drawing.Point(110, 72)
        Me.nudIdLineNo.Size = New System.Drawing.Size(60, 20)
        Me.nudIdLineNo.TabIndex = 3
        Me.nudIdLineNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboCharCode
        '
        Me.cboCharCode.Name = "cboCharCode"
        Me.cboCharCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCharCode.Items.AddRange(New Object() {"Shift_JIS", "UTF-8"})
        Me.cboCharCode.Location = New System.Drawing.Point(190, 72)
        Me.cboCharCode.Size = New System.Drawing.Size(100, 21)
        Me.cboCharCode.TabIndex = 4
        '
        'cboSeparator
        '
        Me.cboSeparator.Name = "cboSeparator"
        Me.cboSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeparator.Items.AddRange(New Object() {"タブ区切り", "カンマ区切り"})
        Me.cboSeparator.Location = New System.Drawing.Point(300, 72)
        Me.cboSeparator.Size = New System.Drawing.Size(110, 21)
        Me.cboSeparator.TabIndex = 5
        '
        'lblKey
        '
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Location = New System.Drawing.Point(12, 104)
        Me.lblKey.Size = New System.Drawing.Size(780, 19)
        '
        'lvwItem
        '
        Me.lvwItem.Name = "lvwItem"
        Me.lvwItem.CheckBoxes = True
        Me.lvwItem.Location = New System.Drawing.Point(12, 128)
        Me.lvwItem.Size = New System.Drawing.Size(780, 230)
        Me.lvwItem.ShowItemToolTips = True
        Me.lvwItem.TabIndex = 6
        Me.lvwItem.View = System.Windows.Forms.View.List
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblTaisyo)
        Me.pnl1.Controls.Add(Me.cboTaisyo)
        Me.pnl1.Controls.Add(Me.lblFile)
        Me.pnl1.Controls.Add(Me.txtFilePath)
        Me.pnl1.Controls.Add(Me.btnSansyo)
        Me.pnl1.Controls.Add(Me.lblIdLineNo)
        Me.pnl1.Controls.Add(Me.nudIdLineNo)
        Me.pnl1.Controls.Add(Me.cboCharCode)
        Me.pnl1.Controls.Add(Me.cboSeparator)
        Me.pnl1.Controls.Add(Me.lblKey)
        Me.pnl1.Controls.Add(Me.lvwItem)
        '
        'FRM_F01_001
        '
        Me.btnF5.Text = "取込実行"
        Me.lblFrmTitle.Text = "マスタインポート"
        Me.Name = "FRM_F01_001"
        Me.Text = "マスタインポート"
        CType(Me.nudIdLineNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboTaisyo As System.Windows.Forms.ComboBox
    Friend WithEvents txtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents nudIdLineNo As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboCharCode As System.Windows.Forms.ComboBox
    Friend WithEvents cboSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents lvwItem As System.Windows.Forms.ListView
    Friend WithEvents lblTaisyo As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents lblIdLineNo As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
End Class
