Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_COM09_001
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナに必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナに必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblMark0 = New System.Windows.Forms.Label
        Me.lblMsg0 = New System.Windows.Forms.Label
        Me.lblMsg1 = New System.Windows.Forms.Label
        Me.lblMark1 = New System.Windows.Forms.Label
        Me.lblMsg2 = New System.Windows.Forms.Label
        Me.lblMark2 = New System.Windows.Forms.Label
        Me.lblMsg3 = New System.Windows.Forms.Label
        Me.lblMark3 = New System.Windows.Forms.Label
        Me.lblMsg4 = New System.Windows.Forms.Label
        Me.lblMark4 = New System.Windows.Forms.Label
        Me.lblMsg5 = New System.Windows.Forms.Label
        Me.lblMark5 = New System.Windows.Forms.Label
        Me.lblMsg6 = New System.Windows.Forms.Label
        Me.lblMark6 = New System.Windows.Forms.Label
        Me.lblMsg7 = New System.Windows.Forms.Label
        Me.lblMark7 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 178)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(388, 18)
        Me.ProgressBar1.TabIndex = 1
        Me.ProgressBar1.Value = 50
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(158, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblMark0
        '
        Me.lblMark0.AutoSize = True
        Me.lblMark0.Location = New System.Drawing.Point(12, 15)
        Me.lblMark0.Name = "lblMark0"
        Me.lblMark0.Size = New System.Drawing.Size(17, 12)
        Me.lblMark0.TabIndex = 4
        Me.lblMark0.Text = "▼"
        '
        'lblMsg0
        '
        Me.lblMsg0.AutoSize = True
        Me.lblMsg0.Location = New System.Drawing.Point(35, 15)
        Me.lblMsg0.Name = "lblMsg0"
        Me.lblMsg0.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg0.TabIndex = 5
        Me.lblMsg0.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMsg1
        '
        Me.lblMsg1.AutoSize = True
        Me.lblMsg1.Location = New System.Drawing.Point(35, 35)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg1.TabIndex = 7
        Me.lblMsg1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark1
        '
        Me.lblMark1.AutoSize = True
        Me.lblMark1.ForeColor = System.Drawing.Color.Black
        Me.lblMark1.Location = New System.Drawing.Point(12, 35)
        Me.lblMark1.Name = "lblMark1"
        Me.lblMark1.Size = New System.Drawing.Size(17, 12)
        Me.lblMark1.TabIndex = 6
        Me.lblMark1.Text = "▼"
        '
        'lblMsg2
        '
        Me.lblMsg2.AutoSize = True
        Me.lblMsg2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg2.ForeColor = System.Drawing.Color.Black
        Me.lblMsg2.Location = New System.Drawing.Point(35, 55)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg2.TabIndex = 9
        Me.lblMsg2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark2
        '
        Me.lblMark2.AutoSize = True
        Me.lblMark2.ForeColor = System.Drawing.Color.Red
        Me.lblMark2.Location = New System.Drawing.Point(12, 55)
        Me.lblMark2.Name = "lblMark2"
        Me.lblMark2.Size = New System.Drawing.Size(17, 12)
        Me.lblMark2.TabIndex = 8
        Me.lblMark2.Text = "▼"
        '
        'lblMsg3
        '
        Me.lblMsg3.AutoSize = True
        Me.lblMsg3.Location = New System.Drawing.Point(35, 75)
        Me.lblMsg3.Name = "lblMsg3"
        Me.lblMsg3.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg3.TabIndex = 11
        Me.lblMsg3.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark3
        '
        Me.lblMark3.AutoSize = True
        Me.lblMark3.Location = New System.Drawing.Point(12, 75)
        Me.lblMark3.Name = "lblMark3"
        Me.lblMark3.Size = New System.Drawing.Size(17, 12)
        Me.lblMark3.TabIndex = 10
        Me.lblMark3.Text = "▽"
        '
        'lblMsg4
        '
        Me.lblMsg4.AutoSize = True
        Me.lblMsg4.Location = New System.Drawing.Point(35, 95)
        Me.lblMsg4.Name = "lblMsg4"
        Me.lblMsg4.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg4.TabIndex = 13
        Me.lblMsg4.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark4
        '
        Me.lblMark4.AutoSize = True
        Me.lblMark4.Location = New System.Drawing.Point(12, 95)
        Me.lblMark4.Name = "lblMark4"
        Me.lblMark4.Size = New System.Drawing.Size(17, 12)
        Me.lblMark4.TabIndex = 12
        Me.lblMark4.Text = "▽"
        '
        'lblMsg5
        '
        Me.lblMsg5.AutoSize = True
        Me.lblMsg5.Location = New System.Drawing.Point(35, 115)
        Me.lblMsg5.Name = "lblMsg5"
        Me.lblMsg5.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg5.TabIndex = 15
        Me.lblMsg5.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark5
        '
        Me.lblMark5.AutoSize = True
        Me.lblMark5.Location = New System.Drawing.Point(12, 115)
        Me.lblMark5.Name = "lblMark5"
        Me.lblMark5.Size = New System.Drawing.Size(17, 12)
        Me.lblMark5.TabIndex = 14
        Me.lblMark5.Text = "▽"
        '
        'lblMsg6
        '
        Me.lblMsg6.AutoSize = True
        Me.lblMsg6.Location = New System.Drawing.Point(35, 135)
        Me.lblMsg6.Name = "lblMsg6"
        Me.lblMsg6.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg6.TabIndex = 17
        Me.lblMsg6.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark6
        '
        Me.lblMark6.AutoSize = True
        Me.lblMark6.Location = New System.Drawing.Point(12, 135)
        Me.lblMark6.Name = "lblMark6"
        Me.lblMark6.Size = New System.Drawing.Size(17, 12)
        Me.lblMark6.TabIndex = 16
        Me.lblMark6.Text = "▽"
        '
        'lblMsg7
        '
        Me.lblMsg7.AutoSize = True
        Me.lblMsg7.Location = New System.Drawing.Point(35, 155)
        Me.lblMsg7.Name = "lblMsg7"
        Me.lblMsg7.Size = New System.Drawing.Size(365, 12)
        Me.lblMsg7.TabIndex = 19
        Me.lblMsg7.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblMark7
        '
        Me.lblMark7.AutoSize = True
        Me.lblMark7.Location = New System.Drawing.Point(12, 155)
        Me.lblMark7.Name = "lblMark7"
        Me.lblMark7.Size = New System.Drawing.Size(17, 12)
        Me.lblMark7.TabIndex = 18
        Me.lblMark7.Text = "▽"
        '
        'FRM_COM09_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(414, 228)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMsg7)
        Me.Controls.Add(Me.lblMark7)
        Me.Controls.Add(Me.lblMsg6)
        Me.Controls.Add(Me.lblMark6)
        Me.Controls.Add(Me.lblMsg5)
        Me.Controls.Add(Me.lblMark5)
        Me.Controls.Add(Me.lblMsg4)
        Me.Controls.Add(Me.lblMark4)
        Me.Controls.Add(Me.lblMsg3)
        Me.Controls.Add(Me.lblMark3)
        Me.Controls.Add(Me.lblMsg2)
        Me.Controls.Add(Me.lblMark2)
        Me.Controls.Add(Me.lblMsg1)
        Me.Controls.Add(Me.lblMark1)
        Me.Controls.Add(Me.lblMsg0)
        Me.Controls.Add(Me.lblMark0)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_COM09_001"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "処理中です　そのままお待ちください・・・"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblMark0 As System.Windows.Forms.Label
    Friend WithEvents lblMsg0 As System.Windows.Forms.Label
    Friend WithEvents lblMsg1 As System.Windows.Forms.Label
    Friend WithEvents lblMark1 As System.Windows.Forms.Label
    Friend WithEvents lblMsg2 As System.Windows.Forms.Label
    Friend WithEvents lblMark2 As System.Windows.Forms.Label
    Friend WithEvents lblMsg3 As System.Windows.Forms.Label
    Friend WithEvents lblMark3 As System.Windows.Forms.Label
    Friend WithEvents lblMsg4 As System.Windows.Forms.Label
    Friend WithEvents lblMark4 As System.Windows.Forms.Label
    Friend WithEvents lblMsg5 As System.Windows.Forms.Label
    Friend WithEvents lblMark5 As System.Windows.Forms.Label
    Friend WithEvents lblMsg6 As System.Windows.Forms.Label
    Friend WithEvents lblMark6 As System.Windows.Forms.Label
    Friend WithEvents lblMsg7 As System.Windows.Forms.Label
    Friend WithEvents lblMark7 As System.Windows.Forms.Label
End Class
