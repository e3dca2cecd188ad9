<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CategoryPickerForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CategoryPickerForm))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.radSeibiBnr = New MiteRio.Ctl_ColorRadio()
        Me.radHnBnr3 = New MiteRio.Ctl_ColorRadio()
        Me.radHnBnr2 = New MiteRio.Ctl_ColorRadio()
        Me.radSeiqMeiBnr = New MiteRio.Ctl_ColorRadio()
        Me.radMitTekiyo = New MiteRio.Ctl_ColorRadio()
        Me.radTekiyou = New MiteRio.Ctl_ColorRadio()
        Me.radKeisyo = New MiteRio.Ctl_ColorRadio()
        Me.radTani = New MiteRio.Ctl_ColorRadio()
        Me.radHenkyaku = New MiteRio.Ctl_ColorRadio()
        Me.radHaitatu = New MiteRio.Ctl_ColorRadio()
        Me.radHnBnr1 = New MiteRio.Ctl_ColorRadio()
        Me.radSkBnr = New MiteRio.Ctl_ColorRadio()
        Me.radTkBnr = New MiteRio.Ctl_ColorRadio()
        Me.radGotantou = New MiteRio.Ctl_ColorRadio()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(191, 167)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 26)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(107, 167)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(78, 26)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK(F5)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'radSeibiBnr
        '
        Me.radSeibiBnr.AutoSize = True
        Me.radSeibiBnr.Location = New System.Drawing.Point(12, 113)
        Me.radSeibiBnr.Name = "radSeibiBnr"
        Me.radSeibiBnr.Size = New System.Drawing.Size(81, 17)
        Me.radSeibiBnr.TabIndex = 5
        Me.radSeibiBnr.Text = "整備分類"
        Me.radSeibiBnr.UseVisualStyleBackColor = True
        '
        'radHnBnr3
        '
        Me.radHnBnr3.AutoSize = True
        Me.radHnBnr3.Location = New System.Drawing.Point(12, 92)
        Me.radHnBnr3.Name = "radHnBnr3"
        Me.radHnBnr3.Size = New System.Drawing.Size(95, 17)
        Me.radHnBnr3.TabIndex = 4
        Me.radHnBnr3.Text = "商品分類３"
        Me.radHnBnr3.UseVisualStyleBackColor = True
        '
        'radHnBnr2
        '
        Me.radHnBnr2.AutoSize = True
        Me.radHnBnr2.Location = New System.Drawing.Point(12, 71)
        Me.radHnBnr2.Name = "radHnBnr2"
        Me.radHnBnr2.Size = New System.Drawing.Size(95, 17)
        Me.radHnBnr2.TabIndex = 3
        Me.radHnBnr2.Text = "商品分類２"
        Me.radHnBnr2.UseVisualStyleBackColor = True
        '
        'radSeiqMeiBnr
        '
        Me.radSeiqMeiBnr.AutoSize = True
        Me.radSeiqMeiBnr.Location = New System.Drawing.Point(148, 113)
        Me.radSeiqMeiBnr.Name = "radSeiqMeiBnr"
        Me.radSeiqMeiBnr.Size = New System.Drawing.Size(109, 17)
        Me.radSeiqMeiBnr.TabIndex = 11
        Me.radSeiqMeiBnr.Text = "請求明細分類"
        Me.radSeiqMeiBnr.UseVisualStyleBackColor = True
        '
        'radMitTekiyo
        '
        Me.radMitTekiyo.AutoSize = True
        Me.radMitTekiyo.Location = New System.Drawing.Point(148, 92)
        Me.radMitTekiyo.Name = "radMitTekiyo"
        Me.radMitTekiyo.Size = New System.Drawing.Size(81, 17)
        Me.radMitTekiyo.TabIndex = 10
        Me.radMitTekiyo.Text = "見積摘要"
        Me.radMitTekiyo.UseVisualStyleBackColor = True
        '
        'radTekiyou
        '
        Me.radTekiyou.AutoSize = True
        Me.radTekiyou.Location = New System.Drawing.Point(148, 29)
        Me.radTekiyou.Name = "radTekiyou"
        Me.radTekiyou.Size = New System.Drawing.Size(53, 17)
        Me.radTekiyou.TabIndex = 7
        Me.radTekiyou.Text = "摘要"
        Me.radTekiyou.UseVisualStyleBackColor = True
        '
        'radKeisyo
        '
        Me.radKeisyo.AutoSize = True
        Me.radKeisyo.Location = New System.Drawing.Point(148, 71)
        Me.radKeisyo.Name = "radKeisyo"
        Me.radKeisyo.Size = New System.Drawing.Size(53, 17)
        Me.radKeisyo.TabIndex = 9
        Me.radKeisyo.Text = "敬称"
        Me.radKeisyo.UseVisualStyleBackColor = True
        '
        'radTani
        '
        Me.radTani.AutoSize = True
        Me.radTani.Location = New System.Drawing.Point(148, 50)
        Me.radTani.Name = "radTani"
        Me.radTani.Size = New System.Drawing.Size(53, 17)
        Me.radTani.TabIndex = 8
        Me.radTani.Text = "単位"
        Me.radTani.UseVisualStyleBackColor = True
        '
        'radHenkyaku
        '
        Me.radHenkyaku.AutoSize = True
        Me.radHenkyaku.Location = New System.Drawing.Point(26, 176)
        Me.radHenkyaku.Name = "radHenkyaku"
        Me.radHenkyaku.Size = New System.Drawing.Size(81, 17)
        Me.radHenkyaku.TabIndex = 7
        Me.radHenkyaku.Text = "返却区分"
        Me.radHenkyaku.UseVisualStyleBackColor = True
        Me.radHenkyaku.Visible = False
        '
        'radHaitatu
        '
        Me.radHaitatu.AutoSize = True
        Me.radHaitatu.Location = New System.Drawing.Point(148, 8)
        Me.radHaitatu.Name = "radHaitatu"
        Me.radHaitatu.Size = New System.Drawing.Size(81, 17)
        Me.radHaitatu.TabIndex = 6
        Me.radHaitatu.Text = "配達区分"
        Me.radHaitatu.UseVisualStyleBackColor = True
        '
        'radHnBnr1
        '
        Me.radHnBnr1.AutoSize = True
        Me.radHnBnr1.Location = New System.Drawing.Point(12, 50)
        Me.radHnBnr1.Name = "radHnBnr1"
        Me.radHnBnr1.Size = New System.Drawing.Size(95, 17)
        Me.radHnBnr1.TabIndex = 2
        Me.radHnBnr1.Text = "商品分類１"
        Me.radHnBnr1.UseVisualStyleBackColor = True
        '
        'radSkBnr
        '
        Me.radSkBnr.AutoSize = True
        Me.radSkBnr.Location = New System.Drawing.Point(12, 29)
        Me.radSkBnr.Name = "radSkBnr"
        Me.radSkBnr.Size = New System.Drawing.Size(95, 17)
        Me.radSkBnr.TabIndex = 1
        Me.radSkBnr.Text = "仕入先分類"
        Me.radSkBnr.UseVisualStyleBackColor = True
        '
        'radTkBnr
        '
        Me.radTkBnr.AutoSize = True
        Me.radTkBnr.Checked = True
        Me.radTkBnr.Location = New System.Drawing.Point(12, 8)
        Me.radTkBnr.Name = "radTkBnr"
        Me.radTkBnr.Size = New System.Drawing.Size(95, 17)
        Me.radTkBnr.TabIndex = 0
        Me.radTkBnr.TabStop = True
        Me.radTkBnr.Text = "得意先分類"
        Me.radTkBnr.UseVisualStyleBackColor = True
        '
        'radGotantou
        '
        Me.radGotantou.AutoSize = True
        Me.radGotantou.Location = New System.Drawing.Point(148, 135)
        Me.radGotantou.Name = "radGotantou"
        Me.radGotantou.Size = New System.Drawing.Size(95, 17)
        Me.radGotantou.TabIndex = 12
        Me.radGotantou.Text = "先方担当者"
        Me.radGotantou.UseVisualStyleBackColor = True
        '
        'CategoryPickerForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(278, 196)
        Me.Controls.Add(Me.radSeibiBnr)
        Me.Controls.Add(Me.radHnBnr3)
        Me.Controls.Add(Me.radHnBnr2)
        Me.Controls.Add(Me.radGotantou)
        Me.Controls.Add(Me.radSeiqMeiBnr)
        Me.Controls.Add(Me.radMitTekiyo)
        Me.Controls.Add(Me.radTekiyou)
        Me.Controls.Add(Me.radKeisyo)
        Me.Controls.Add(Me.radTani)
        Me.Controls.Add(Me.radHenkyaku)
        Me.Controls.Add(Me.radHaitatu)
        Me.Controls.Add(Me.radHnBnr1)
        Me.Controls.Add(Me.radSkBnr)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.radTkBnr)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CategoryPickerForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "対象を選択してください"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents radTkBnr As Ctl_ColorRadio
    Friend WithEvents radSkBnr As Ctl_ColorRadio
    Friend WithEvents radHnBnr1 As Ctl_ColorRadio
    Friend WithEvents radTani As Ctl_ColorRadio
    Friend WithEvents radKeisyo As Ctl_ColorRadio
    Friend WithEvents radHnBnr2 As Ctl_ColorRadio
    Friend WithEvents radHnBnr3 As Ctl_ColorRadio
    Friend WithEvents radHaitatu As Ctl_ColorRadio
    Friend WithEvents radHenkyaku As Ctl_ColorRadio
    Friend WithEvents radMitTekiyo As Ctl_ColorRadio
    Friend WithEvents radTekiyou As Ctl_ColorRadio
    Friend WithEvents radSeibiBnr As Ctl_ColorRadio
    Friend WithEvents radSeiqMeiBnr As Ctl_ColorRadio
    Friend WithEvents radGotantou As Ctl_ColorRadio
End Class
