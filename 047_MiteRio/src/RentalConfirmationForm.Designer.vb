<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RentalConfirmationForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RentalConfirmationForm))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.grpKyoyu = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblColorHtuSumi = New System.Windows.Forms.Label()
        Me.lblColorHenSumi = New System.Windows.Forms.Label()
        Me.lblColorJyuSumi = New System.Windows.Forms.Label()
        Me.lblColorHtuZan = New System.Windows.Forms.Label()
        Me.lblColorJyuZan = New System.Windows.Forms.Label()
        Me.lblColorHtuYoyaku = New System.Windows.Forms.Label()
        Me.lblColorJyuYoyaku = New System.Windows.Forms.Label()
        Me.lblColorSyuri = New System.Windows.Forms.Label()
        Me.lblColorMitumori = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnKyoyu = New System.Windows.Forms.Button()
        Me.grpPrint = New System.Windows.Forms.GroupBox()
        Me.grpKyoyu.SuspendLayout()
        Me.grpPrint.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(565, 14)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(464, 14)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'grpKyoyu
        '
        Me.grpKyoyu.Controls.Add(Me.Label3)
        Me.grpKyoyu.Controls.Add(Me.Label20)
        Me.grpKyoyu.Controls.Add(Me.Label5)
        Me.grpKyoyu.Controls.Add(Me.Label9)
        Me.grpKyoyu.Controls.Add(Me.Label19)
        Me.grpKyoyu.Controls.Add(Me.Label8)
        Me.grpKyoyu.Controls.Add(Me.Label18)
        Me.grpKyoyu.Controls.Add(Me.Label7)
        Me.grpKyoyu.Controls.Add(Me.Label2)
        Me.grpKyoyu.Controls.Add(Me.Label6)
        Me.grpKyoyu.Controls.Add(Me.lblColorHtuSumi)
        Me.grpKyoyu.Controls.Add(Me.lblColorHenSumi)
        Me.grpKyoyu.Controls.Add(Me.lblColorJyuSumi)
        Me.grpKyoyu.Controls.Add(Me.lblColorHtuZan)
        Me.grpKyoyu.Controls.Add(Me.lblColorJyuZan)
        Me.grpKyoyu.Controls.Add(Me.lblColorHtuYoyaku)
        Me.grpKyoyu.Controls.Add(Me.lblColorJyuYoyaku)
        Me.grpKyoyu.Controls.Add(Me.lblColorSyuri)
        Me.grpKyoyu.Controls.Add(Me.lblColorMitumori)
        Me.grpKyoyu.Controls.Add(Me.Label1)
        Me.grpKyoyu.Location = New System.Drawing.Point(2, 8)
        Me.grpKyoyu.Name = "grpKyoyu"
        Me.grpKyoyu.Size = New System.Drawing.Size(684, 165)
        Me.grpKyoyu.TabIndex = 3
        Me.grpKyoyu.TabStop = False
        Me.grpKyoyu.Text = "共有設定"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(348, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "修理"
        Me.Label3.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(348, 106)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(133, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "仕入済（発注あり）"
        Me.Label20.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(163, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "返却済"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(163, 68)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "出荷済"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(348, 87)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(49, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "発注残"
        Me.Label19.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(163, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "受注残"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(348, 68)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "発注予約"
        Me.Label18.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(591, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "予約"
        Me.Label7.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(112, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(427, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "色を変更する場合は下の色枠内をクリックして、選択してください"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(591, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "見積"
        Me.Label6.Visible = False
        '
        'lblColorHtuSumi
        '
        Me.lblColorHtuSumi.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorHtuSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorHtuSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorHtuSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorHtuSumi.Location = New System.Drawing.Point(300, 103)
        Me.lblColorHtuSumi.Name = "lblColorHtuSumi"
        Me.lblColorHtuSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorHtuSumi.TabIndex = 0
        Me.lblColorHtuSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorHtuSumi.Visible = False
        '
        'lblColorHenSumi
        '
        Me.lblColorHenSumi.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorHenSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorHenSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorHenSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorHenSumi.Location = New System.Drawing.Point(115, 84)
        Me.lblColorHenSumi.Name = "lblColorHenSumi"
        Me.lblColorHenSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorHenSumi.TabIndex = 0
        Me.lblColorHenSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorJyuSumi
        '
        Me.lblColorJyuSumi.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorJyuSumi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuSumi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuSumi.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuSumi.Location = New System.Drawing.Point(115, 65)
        Me.lblColorJyuSumi.Name = "lblColorJyuSumi"
        Me.lblColorJyuSumi.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuSumi.TabIndex = 0
        Me.lblColorJyuSumi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorHtuZan
        '
        Me.lblColorHtuZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorHtuZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorHtuZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorHtuZan.ForeColor = System.Drawing.Color.Black
        Me.lblColorHtuZan.Location = New System.Drawing.Point(300, 84)
        Me.lblColorHtuZan.Name = "lblColorHtuZan"
        Me.lblColorHtuZan.Size = New System.Drawing.Size(42, 19)
        Me.lblColorHtuZan.TabIndex = 0
        Me.lblColorHtuZan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorHtuZan.Visible = False
        '
        'lblColorJyuZan
        '
        Me.lblColorJyuZan.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorJyuZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuZan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuZan.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuZan.Location = New System.Drawing.Point(115, 46)
        Me.lblColorJyuZan.Name = "lblColorJyuZan"
        Me.lblColorJyuZan.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuZan.TabIndex = 0
        Me.lblColorJyuZan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColorHtuYoyaku
        '
        Me.lblColorHtuYoyaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorHtuYoyaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorHtuYoyaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorHtuYoyaku.ForeColor = System.Drawing.Color.Black
        Me.lblColorHtuYoyaku.Location = New System.Drawing.Point(300, 65)
        Me.lblColorHtuYoyaku.Name = "lblColorHtuYoyaku"
        Me.lblColorHtuYoyaku.Size = New System.Drawing.Size(42, 19)
        Me.lblColorHtuYoyaku.TabIndex = 0
        Me.lblColorHtuYoyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorHtuYoyaku.Visible = False
        '
        'lblColorJyuYoyaku
        '
        Me.lblColorJyuYoyaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorJyuYoyaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorJyuYoyaku.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorJyuYoyaku.ForeColor = System.Drawing.Color.Black
        Me.lblColorJyuYoyaku.Location = New System.Drawing.Point(543, 65)
        Me.lblColorJyuYoyaku.Name = "lblColorJyuYoyaku"
        Me.lblColorJyuYoyaku.Size = New System.Drawing.Size(42, 19)
        Me.lblColorJyuYoyaku.TabIndex = 0
        Me.lblColorJyuYoyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorJyuYoyaku.Visible = False
        '
        'lblColorSyuri
        '
        Me.lblColorSyuri.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorSyuri.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorSyuri.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorSyuri.ForeColor = System.Drawing.Color.Black
        Me.lblColorSyuri.Location = New System.Drawing.Point(300, 46)
        Me.lblColorSyuri.Name = "lblColorSyuri"
        Me.lblColorSyuri.Size = New System.Drawing.Size(42, 19)
        Me.lblColorSyuri.TabIndex = 0
        Me.lblColorSyuri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorSyuri.Visible = False
        '
        'lblColorMitumori
        '
        Me.lblColorMitumori.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblColorMitumori.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColorMitumori.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColorMitumori.ForeColor = System.Drawing.Color.Black
        Me.lblColorMitumori.Location = New System.Drawing.Point(543, 46)
        Me.lblColorMitumori.Name = "lblColorMitumori"
        Me.lblColorMitumori.Size = New System.Drawing.Size(42, 19)
        Me.lblColorMitumori.TabIndex = 0
        Me.lblColorMitumori.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblColorMitumori.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(21, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "色"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnKyoyu
        '
        Me.btnKyoyu.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKyoyu.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnKyoyu.ForeColor = System.Drawing.Color.White
        Me.btnKyoyu.Location = New System.Drawing.Point(86, 1)
        Me.btnKyoyu.Name = "btnKyoyu"
        Me.btnKyoyu.Size = New System.Drawing.Size(63, 24)
        Me.btnKyoyu.TabIndex = 18
        Me.btnKyoyu.Text = "非表示"
        Me.btnKyoyu.UseVisualStyleBackColor = False
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.btnCancel)
        Me.grpPrint.Controls.Add(Me.btnOk)
        Me.grpPrint.Location = New System.Drawing.Point(2, 179)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(684, 51)
        Me.grpPrint.TabIndex = 19
        Me.grpPrint.TabStop = False
        '
        'RentalConfirmationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 232)
        Me.Controls.Add(Me.grpPrint)
        Me.Controls.Add(Me.btnKyoyu)
        Me.Controls.Add(Me.grpKyoyu)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LG03_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "貸出機材確認表　詳細設定"
        Me.grpKyoyu.ResumeLayout(False)
        Me.grpKyoyu.PerformLayout()
        Me.grpPrint.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents grpKyoyu As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblColorMitumori As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnKyoyu As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblColorHtuSumi As System.Windows.Forms.Label
    Friend WithEvents lblColorJyuSumi As System.Windows.Forms.Label
    Friend WithEvents lblColorHtuZan As System.Windows.Forms.Label
    Friend WithEvents lblColorJyuZan As System.Windows.Forms.Label
    Friend WithEvents lblColorHtuYoyaku As System.Windows.Forms.Label
    Friend WithEvents lblColorJyuYoyaku As System.Windows.Forms.Label
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblColorSyuri As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblColorHenSumi As System.Windows.Forms.Label
End Class
