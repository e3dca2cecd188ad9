<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F21_003
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDenBnrNm = New System.Windows.Forms.Label()
        Me.radDataNo = New System.Windows.Forms.RadioButton()
        Me.radTekiNm = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDenBnrNm
        '
        Me.lblDenBnrNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenBnrNm.Location = New System.Drawing.Point(11, 9)
        Me.lblDenBnrNm.Name = "lblDenBnrNm"
        Me.lblDenBnrNm.Size = New System.Drawing.Size(300, 20)
        Me.lblDenBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radDataNo
        '
        Me.radDataNo.Location = New System.Drawing.Point(20, 40)
        Me.radDataNo.Name = "radDataNo"
        Me.radDataNo.Size = New System.Drawing.Size(290, 20)
        Me.radDataNo.TabIndex = 0
        Me.radDataNo.Text = "伝票分類とデータNo"
        '
        'radTekiNm
        '
        Me.radTekiNm.Location = New System.Drawing.Point(20, 66)
        Me.radTekiNm.Name = "radTekiNm"
        Me.radTekiNm.Size = New System.Drawing.Size(290, 20)
        Me.radTekiNm.TabIndex = 1
        Me.radTekiNm.Text = "伝票の摘要"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(71, 100)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(117, 27)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(194, 100)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'FRM_F21_003
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(324, 138)
        Me.Controls.Add(Me.lblDenBnrNm)
        Me.Controls.Add(Me.radDataNo)
        Me.Controls.Add(Me.radTekiNm)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_F21_003"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "弥生仕訳作成－摘要内容選択"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDenBnrNm As Label
    Friend WithEvents radDataNo As RadioButton
    Friend WithEvents radTekiNm As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
