<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_LU05_002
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU05_002))
        Me.pnlPrinter = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblNoUsed14 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlTudo = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSeibiUriTanRm = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtSeibiUriTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKensyuTanRm = New System.Windows.Forms.Label()
        Me.txtKensyuTanCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTudoSitei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlPrinter.SuspendLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTudo.SuspendLayout()
        CType(Me.txtSeibiUriTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPrinter
        '
        Me.pnlPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPrinter.Controls.Add(Me.btnCancel)
        Me.pnlPrinter.Controls.Add(Me.cboPrinter)
        Me.pnlPrinter.Controls.Add(Me.btnOk)
        Me.pnlPrinter.Controls.Add(Me.lblNoUsed14)
        Me.pnlPrinter.Controls.Add(Me.lblPrinter)
        Me.pnlPrinter.Location = New System.Drawing.Point(2, 79)
        Me.pnlPrinter.Name = "pnlPrinter"
        Me.pnlPrinter.Size = New System.Drawing.Size(687, 93)
        Me.pnlPrinter.TabIndex = 2
        Me.pnlPrinter.TabStop = True
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(578, 60)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Add]
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(106, 33)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(471, 19)
        Me.cboPrinter.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(477, 60)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 18
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblNoUsed14
        '
        Me.lblNoUsed14.AutoSize = True
        Me.lblNoUsed14.Location = New System.Drawing.Point(6, 11)
        Me.lblNoUsed14.Name = "lblNoUsed14"
        Me.lblNoUsed14.Size = New System.Drawing.Size(63, 13)
        Me.lblNoUsed14.TabIndex = 0
        Me.lblNoUsed14.Text = "印刷設定"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.Color.Black
        Me.lblPrinter.Location = New System.Drawing.Point(22, 33)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(84, 19)
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "プリンタ"
        Me.lblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTudo
        '
        Me.pnlTudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTudo.Controls.Add(Me.Label3)
        Me.pnlTudo.Controls.Add(Me.lblSeibiUriTanRm)
        Me.pnlTudo.Controls.Add(Me.Label15)
        Me.pnlTudo.Controls.Add(Me.txtSeibiUriTanCd)
        Me.pnlTudo.Controls.Add(Me.lblKensyuTanRm)
        Me.pnlTudo.Controls.Add(Me.txtKensyuTanCd)
        Me.pnlTudo.Controls.Add(Me.lblTudoSitei)
        Me.pnlTudo.Location = New System.Drawing.Point(2, 3)
        Me.pnlTudo.Name = "pnlTudo"
        Me.pnlTudo.Size = New System.Drawing.Size(687, 70)
        Me.pnlTudo.TabIndex = 0
        Me.pnlTudo.TabStop = True
        Me.pnlTudo.Tag = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(374, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(127, 19)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "整備売上担当者"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeibiUriTanRm
        '
        Me.lblSeibiUriTanRm.AutoSize = True
        Me.lblSeibiUriTanRm.Location = New System.Drawing.Point(562, 35)
        Me.lblSeibiUriTanRm.Name = "lblSeibiUriTanRm"
        Me.lblSeibiUriTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblSeibiUriTanRm.TabIndex = 30
        Me.lblSeibiUriTanRm.Text = "担当略名"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(22, 32)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(127, 19)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "検収担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSeibiUriTanCd
        '
        Me.txtSeibiUriTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Add]
        Me.txtSeibiUriTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtSeibiUriTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeibiUriTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeibiUriTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeibiUriTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeibiUriTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeibiUriTanCd.Format = "Aa9#"
        Me.txtSeibiUriTanCd.HighlightText = True
        Me.txtSeibiUriTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeibiUriTanCd.Location = New System.Drawing.Point(501, 32)
        Me.txtSeibiUriTanCd.MaxLength = 4
        Me.txtSeibiUriTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtSeibiUriTanCd.Name = "txtSeibiUriTanCd"
        Me.txtSeibiUriTanCd.orgGenbaCdText = Nothing
        Me.txtSeibiUriTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtSeibiUriTanCd.orgHinBnrCd1Text = Nothing
        Me.txtSeibiUriTanCd.orgHinBnrCd2Text = Nothing
        Me.txtSeibiUriTanCd.orgHinBnrCd3Text = Nothing
        Me.txtSeibiUriTanCd.orgInvalidCdClear = True
        Me.txtSeibiUriTanCd.orgLabelNm1 = Nothing
        Me.txtSeibiUriTanCd.orgLabelNm2 = Nothing
        Me.txtSeibiUriTanCd.orgLabelRm = Me.lblSeibiUriTanRm
        Me.txtSeibiUriTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtSeibiUriTanCd.orgNeedKeyDownSansyo = True
        Me.txtSeibiUriTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtSeibiUriTanCd.orgNeedValidCheck = True
        Me.txtSeibiUriTanCd.orgNeedZaikoYou = False
        Me.txtSeibiUriTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtSeibiUriTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtSeibiUriTanCd.orgTokskCdText = Nothing
        Me.txtSeibiUriTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtSeibiUriTanCd.TabIndex = 1
        Me.txtSeibiUriTanCd.Text = "1234"
        '
        'lblKensyuTanRm
        '
        Me.lblKensyuTanRm.AutoSize = True
        Me.lblKensyuTanRm.Location = New System.Drawing.Point(211, 35)
        Me.lblKensyuTanRm.Name = "lblKensyuTanRm"
        Me.lblKensyuTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblKensyuTanRm.TabIndex = 30
        Me.lblKensyuTanRm.Text = "担当略名"
        '
        'txtKensyuTanCd
        '
        Me.txtKensyuTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.[Add]
        Me.txtKensyuTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKensyuTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKensyuTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKensyuTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKensyuTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKensyuTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKensyuTanCd.Format = "Aa9#"
        Me.txtKensyuTanCd.HighlightText = True
        Me.txtKensyuTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuTanCd.Location = New System.Drawing.Point(150, 32)
        Me.txtKensyuTanCd.MaxLength = 4
        Me.txtKensyuTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Char]
        Me.txtKensyuTanCd.Name = "txtKensyuTanCd"
        Me.txtKensyuTanCd.orgGenbaCdText = Nothing
        Me.txtKensyuTanCd.orgGetSoukoZaikoNotNeed = True
        Me.txtKensyuTanCd.orgHinBnrCd1Text = Nothing
        Me.txtKensyuTanCd.orgHinBnrCd2Text = Nothing
        Me.txtKensyuTanCd.orgHinBnrCd3Text = Nothing
        Me.txtKensyuTanCd.orgInvalidCdClear = True
        Me.txtKensyuTanCd.orgLabelNm1 = Nothing
        Me.txtKensyuTanCd.orgLabelNm2 = Nothing
        Me.txtKensyuTanCd.orgLabelRm = Me.lblKensyuTanRm
        Me.txtKensyuTanCd.orgNeedHinSyokeihiFl = -1
        Me.txtKensyuTanCd.orgNeedKeyDownSansyo = True
        Me.txtKensyuTanCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All
        Me.txtKensyuTanCd.orgNeedValidCheck = True
        Me.txtKensyuTanCd.orgNeedZaikoYou = False
        Me.txtKensyuTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtKensyuTanCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtKensyuTanCd.orgTokskCdText = Nothing
        Me.txtKensyuTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKensyuTanCd.TabIndex = 0
        Me.txtKensyuTanCd.Text = "1234"
        '
        'lblTudoSitei
        '
        Me.lblTudoSitei.AutoSize = True
        Me.lblTudoSitei.Location = New System.Drawing.Point(6, 8)
        Me.lblTudoSitei.Name = "lblTudoSitei"
        Me.lblTudoSitei.Size = New System.Drawing.Size(63, 13)
        Me.lblTudoSitei.TabIndex = 0
        Me.lblTudoSitei.Text = "都度指定"
        '
        'FRM_LU05_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(696, 188)
        Me.Controls.Add(Me.pnlPrinter)
        Me.Controls.Add(Me.pnlTudo)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU05_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "整備売上確認表　詳細設定"
        Me.pnlPrinter.ResumeLayout(False)
        Me.pnlPrinter.PerformLayout()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTudo.ResumeLayout(False)
        Me.pnlTudo.PerformLayout()
        CType(Me.txtSeibiUriTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPrinter As Panel
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents lblNoUsed14 As Label
    Friend WithEvents lblPrinter As Label
    Friend WithEvents pnlTudo As Panel
    Friend WithEvents lblTudoSitei As Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label15 As Label
    Friend WithEvents lblKensyuTanRm As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblSeibiUriTanRm As Label
    Friend WithEvents txtSeibiUriTanCd As Ctl_GcCdBox
    Friend WithEvents txtKensyuTanCd As Ctl_GcCdBox
End Class
