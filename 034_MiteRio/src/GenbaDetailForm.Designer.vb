<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenbaDetailForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenbaDetailForm))
        Me.lblSitei = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.txtNewGenbaCd = New MiteRio.Ctl_GcCdBox(Me.components)
        CType(Me.txtNewGenbaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSitei
        '
        Me.lblSitei.AutoSize = True
        Me.lblSitei.Location = New System.Drawing.Point(16, 10)
        Me.lblSitei.Name = "lblSitei"
        Me.lblSitei.Size = New System.Drawing.Size(287, 13)
        Me.lblSitei.TabIndex = 1
        Me.lblSitei.Text = "新規登録する現場コードを指定してください"
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(236, 92)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 26)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.ForeColor = System.Drawing.Color.Crimson
        Me.lblSetumei.Location = New System.Drawing.Point(16, 76)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(273, 13)
        Me.lblSetumei.TabIndex = 1
        Me.lblSetumei.Text = "この現場コードは既に登録されています。"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(320, 92)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 26)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(157, 55)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskRm.TabIndex = 54
        Me.lblTokskRm.Text = "得意先略名"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(19, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 19)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskCd
        '
        Me.lblTokskCd.AutoSize = True
        Me.lblTokskCd.Location = New System.Drawing.Point(102, 55)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.lblTokskCd.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskCd.TabIndex = 54
        Me.lblTokskCd.Text = "123456"
        '
        'txtNewGenbaCd
        '
        Me.txtNewGenbaCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtNewGenbaCd.AllowSpace = CType(0, GrapeCity.Win.Editors.AllowSpace)
        Me.txtNewGenbaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNewGenbaCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtNewGenbaCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtNewGenbaCd.Format = "Aa9#"
        Me.txtNewGenbaCd.HighlightText = True
        Me.txtNewGenbaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNewGenbaCd.Location = New System.Drawing.Point(19, 30)
        Me.txtNewGenbaCd.MaxLength = 6
        Me.txtNewGenbaCd.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtNewGenbaCd.Name = "txtNewGenbaCd"
        Me.txtNewGenbaCd.orgGenbaCdText = Nothing
        Me.txtNewGenbaCd.orgHinBnrCd1Text = Nothing
        Me.txtNewGenbaCd.orgHinBnrCd2Text = Nothing
        Me.txtNewGenbaCd.orgHinBnrCd3Text = Nothing
        Me.txtNewGenbaCd.orgInvalidCdClear = True
        Me.txtNewGenbaCd.orgLabelNm1 = Nothing
        Me.txtNewGenbaCd.orgLabelNm2 = Nothing
        Me.txtNewGenbaCd.orgLabelRm = Nothing
        Me.txtNewGenbaCd.orgNeedKeyDownSansyo = True
        Me.txtNewGenbaCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtNewGenbaCd.orgNeedValidCheck = False
        Me.txtNewGenbaCd.orgNeedZaikoYou = False
        Me.txtNewGenbaCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtNewGenbaCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Genba
        Me.txtNewGenbaCd.orgTokskCdText = Nothing
        Me.txtNewGenbaCd.Size = New System.Drawing.Size(83, 19)
        Me.txtNewGenbaCd.TabIndex = 0
        Me.txtNewGenbaCd.Text = "123456"
        '
        'GenbaDetailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(409, 123)
        Me.Controls.Add(Me.lblTokskCd)
        Me.Controls.Add(Me.lblTokskRm)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblSetumei)
        Me.Controls.Add(Me.lblSitei)
        Me.Controls.Add(Me.txtNewGenbaCd)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GenbaDetailForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "現場先コード指定"
        CType(Me.txtNewGenbaCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblSitei As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents lblSetumei As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents txtNewGenbaCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTokskCd As Label
End Class
