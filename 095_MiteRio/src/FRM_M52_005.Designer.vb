<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_M52_005
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M52_005))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboZaikoYouhi = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboHinSyuCd = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSurTaniNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboGenkaHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboTanaHou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboKngHsuFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSurTaniNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.cboZaikoYouhi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboHinSyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGenkaHou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTanaHou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSurTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboZaikoYouhi)
        Me.Panel2.Controls.Add(Me.cboHinSyuCd)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtSurTaniNm)
        Me.Panel2.Controls.Add(Me.cboGenkaHou)
        Me.Panel2.Controls.Add(Me.cboTanaHou)
        Me.Panel2.Controls.Add(Me.cboKngHsuFl)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cboSurTaniNm)
        Me.Panel2.Controls.Add(Me.Label42)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(299, 157)
        Me.Panel2.TabIndex = 6
        '
        'cboZaikoYouhi
        '
        Me.cboZaikoYouhi.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboZaikoYouhi.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboZaikoYouhi.DropDown.AllowResize = False
        Me.cboZaikoYouhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZaikoYouhi.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboZaikoYouhi.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboZaikoYouhi.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboZaikoYouhi.ListHeaderPane.Visible = False
        Me.cboZaikoYouhi.Location = New System.Drawing.Point(137, 53)
        Me.cboZaikoYouhi.Name = "cboZaikoYouhi"
        Me.cboZaikoYouhi.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboZaikoYouhi.Size = New System.Drawing.Size(143, 19)
        Me.cboZaikoYouhi.TabIndex = 2
        '
        'cboHinSyuCd
        '
        Me.cboHinSyuCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboHinSyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboHinSyuCd.DropDown.AllowResize = False
        Me.cboHinSyuCd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHinSyuCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboHinSyuCd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboHinSyuCd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboHinSyuCd.ListHeaderPane.Visible = False
        Me.cboHinSyuCd.Location = New System.Drawing.Point(137, 32)
        Me.cboHinSyuCd.Name = "cboHinSyuCd"
        Me.cboHinSyuCd.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboHinSyuCd.Size = New System.Drawing.Size(143, 19)
        Me.cboHinSyuCd.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(12, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 18)
        Me.Label2.TabIndex = 192
        Me.Label2.Text = "在庫管理要否"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 18)
        Me.Label1.TabIndex = 193
        Me.Label1.Text = "商品種別"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSurTaniNm
        '
        Me.txtSurTaniNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtSurTaniNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtSurTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSurTaniNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtSurTaniNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtSurTaniNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.txtSurTaniNm.HighlightText = True
        Me.txtSurTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSurTaniNm.Location = New System.Drawing.Point(197, 9)
        Me.txtSurTaniNm.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtSurTaniNm.Name = "txtSurTaniNm"
        Me.txtSurTaniNm.Size = New System.Drawing.Size(108, 20)
        Me.txtSurTaniNm.TabIndex = 187
        Me.txtSurTaniNm.Text = "数量単位　長さ検証用非表示"
        Me.txtSurTaniNm.Visible = False
        '
        'cboGenkaHou
        '
        Me.cboGenkaHou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboGenkaHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboGenkaHou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGenkaHou.DropDown.AllowResize = False
        Me.cboGenkaHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGenkaHou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboGenkaHou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboGenkaHou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboGenkaHou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboGenkaHou.ListHeaderPane.Visible = False
        Me.cboGenkaHou.Location = New System.Drawing.Point(137, 116)
        Me.cboGenkaHou.Name = "cboGenkaHou"
        Me.cboGenkaHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboGenkaHou.Size = New System.Drawing.Size(143, 19)
        Me.cboGenkaHou.TabIndex = 6
        '
        'cboTanaHou
        '
        Me.cboTanaHou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboTanaHou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTanaHou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTanaHou.DropDown.AllowResize = False
        Me.cboTanaHou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanaHou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboTanaHou.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboTanaHou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTanaHou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTanaHou.ListHeaderPane.Visible = False
        Me.cboTanaHou.Location = New System.Drawing.Point(137, 95)
        Me.cboTanaHou.Name = "cboTanaHou"
        Me.cboTanaHou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTanaHou.Size = New System.Drawing.Size(143, 19)
        Me.cboTanaHou.TabIndex = 5
        '
        'cboKngHsuFl
        '
        Me.cboKngHsuFl.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboKngHsuFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKngHsuFl.DropDown.AllowResize = False
        Me.cboKngHsuFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKngHsuFl.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboKngHsuFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboKngHsuFl.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKngHsuFl.ListHeaderPane.Visible = False
        Me.cboKngHsuFl.Location = New System.Drawing.Point(137, 74)
        Me.cboKngHsuFl.Name = "cboKngHsuFl"
        Me.cboKngHsuFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKngHsuFl.Size = New System.Drawing.Size(143, 19)
        Me.cboKngHsuFl.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 18)
        Me.Label5.TabIndex = 185
        Me.Label5.Text = "販売原価計算法"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(12, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 18)
        Me.Label4.TabIndex = 184
        Me.Label4.Text = "棚卸評価法"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 18)
        Me.Label3.TabIndex = 183
        Me.Label3.Text = "金額端数区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSurTaniNm
        '
        Me.cboSurTaniNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboSurTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSurTaniNm.DropDown.AllowResize = False
        Me.cboSurTaniNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboSurTaniNm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.cboSurTaniNm.HighlightText = True
        Me.cboSurTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboSurTaniNm.ListHeaderPane.Visible = False
        Me.cboSurTaniNm.Location = New System.Drawing.Point(137, 11)
        Me.cboSurTaniNm.Name = "cboSurTaniNm"
        Me.cboSurTaniNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSurTaniNm.Size = New System.Drawing.Size(64, 19)
        Me.cboSurTaniNm.TabIndex = 0
        Me.cboSurTaniNm.Text = "ＫＫ"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(12, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(125, 18)
        Me.Label42.TabIndex = 84
        Me.Label42.Text = "単位"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 157)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(299, 28)
        Me.Panel1.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(202, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(118, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 24)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'FRM_M52_005
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(299, 185)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FRM_M52_005"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "マスタ初期値設定"
        Me.Panel2.ResumeLayout(False)
        CType(Me.cboZaikoYouhi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHinSyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkaHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTanaHou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSurTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtSurTaniNm As Ctl_GcColorText
    Friend WithEvents cboGenkaHou As Ctl_GcColorCombo
    Friend WithEvents cboTanaHou As Ctl_GcColorCombo
    Friend WithEvents cboKngHsuFl As Ctl_GcColorCombo
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSurTaniNm As Ctl_GcColorCombo
    Friend WithEvents Label42 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboZaikoYouhi As Ctl_GcColorCombo
    Friend WithEvents cboHinSyuCd As Ctl_GcColorCombo
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
End Class
