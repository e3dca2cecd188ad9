<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M71_001
    Inherits FRM_COM01_001

    Private Sub InitializeComponent()
        Me.lblSeibiBnr = New System.Windows.Forms.Label()
        Me.cmbSeibiBnr = New System.Windows.Forms.ComboBox()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSeibiBnr
        '
        Me.lblSeibiBnr.Location = New System.Drawing.Point(8, 8)
        Me.lblSeibiBnr.Name = "lblSeibiBnr"
        Me.lblSeibiBnr.Size = New System.Drawing.Size(80, 20)
        Me.lblSeibiBnr.Text = "整備分類"
        Me.lblSeibiBnr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSeibiBnr
        '
        Me.cmbSeibiBnr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeibiBnr.Location = New System.Drawing.Point(90, 8)
        Me.cmbSeibiBnr.Name = "cmbSeibiBnr"
        Me.cmbSeibiBnr.Size = New System.Drawing.Size(240, 20)
        Me.cmbSeibiBnr.TabIndex = 0
        '
        'spd1
        '
        Me.spd1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spd1.Location = New System.Drawing.Point(8, 36)
        Me.spd1.Name = "spd1"
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(740, 380)
        Me.spd1.TabIndex = 1
        Me.spd1_Sheet1.ColumnCount = 5
        Me.spd1_Sheet1.ColumnHeader.Cells(0, 0).Text = "整備名"
        Me.spd1_Sheet1.ColumnHeader.Cells(0, 1).Text = "品コード"
        Me.spd1_Sheet1.ColumnHeader.Cells(0, 2).Text = "仕入先コード"
        Me.spd1_Sheet1.ColumnHeader.Cells(0, 3).Text = "単価"
        Me.spd1_Sheet1.ColumnHeader.Cells(0, 4).Text = "原単価"
        Me.spd1_Sheet1.Columns(0).Width = 240
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblSeibiBnr)
        Me.pnl1.Controls.Add(Me.cmbSeibiBnr)
        Me.pnl1.Controls.Add(Me.spd1)
        '
        'FRM_M71_001
        '
        Me.lblFrmTitle.Text = "整備単価登録"
        Me.btnF5.Text = "登録"
        Me.btnF6.Text = "取消"
        Me.btnF9.Text = "削除"
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Name = "FRM_M71_001"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblSeibiBnr As System.Windows.Forms.Label
    Friend WithEvents cmbSeibiBnr As System.Windows.Forms.ComboBox
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
End Class
