<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRM_D71_004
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D71_004))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpOld = New System.Windows.Forms.GroupBox()
        Me.pnlOld = New System.Windows.Forms.Panel()
        Me.lblSeqskCd_Old = New System.Windows.Forms.Label()
        Me.lblSeqskNm1_Old = New System.Windows.Forms.Label()
        Me.lblSeqsk_Title_Old = New System.Windows.Forms.Label()
        Me.grpNew = New System.Windows.Forms.GroupBox()
        Me.pnlNew = New System.Windows.Forms.Panel()
        Me.lblSeqskNm2_New = New System.Windows.Forms.Label()
        Me.txtSeqskCd_New = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblSeqskNm1_New = New System.Windows.Forms.Label()
        Me.lblSeqsk_Title_New = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.grpOld.SuspendLayout()
        Me.pnlOld.SuspendLayout()
        Me.grpNew.SuspendLayout()
        Me.pnlNew.SuspendLayout()
        CType(Me.txtSeqskCd_New, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 167)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(514, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(269, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(393, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'grpOld
        '
        Me.grpOld.Controls.Add(Me.pnlOld)
        Me.grpOld.ForeColor = System.Drawing.Color.Blue
        Me.grpOld.Location = New System.Drawing.Point(2, 12)
        Me.grpOld.Name = "grpOld"
        Me.grpOld.Size = New System.Drawing.Size(510, 46)
        Me.grpOld.TabIndex = 0
        Me.grpOld.TabStop = False
        Me.grpOld.Text = "元伝票"
        '
        'pnlOld
        '
        Me.pnlOld.Controls.Add(Me.lblSeqskCd_Old)
        Me.pnlOld.Controls.Add(Me.lblSeqskNm1_Old)
        Me.pnlOld.Controls.Add(Me.lblSeqsk_Title_Old)
        Me.pnlOld.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOld.Location = New System.Drawing.Point(3, 16)
        Me.pnlOld.Name = "pnlOld"
        Me.pnlOld.Size = New System.Drawing.Size(504, 27)
        Me.pnlOld.TabIndex = 0
        '
        'lblSeqskCd_Old
        '
        Me.lblSeqskCd_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSeqskCd_Old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeqskCd_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskCd_Old.Location = New System.Drawing.Point(80, 1)
        Me.lblSeqskCd_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskCd_Old.Name = "lblSeqskCd_Old"
        Me.lblSeqskCd_Old.Size = New System.Drawing.Size(120, 19)
        Me.lblSeqskCd_Old.TabIndex = 1
        Me.lblSeqskCd_Old.Text = "XXXXQX-XXXXQX"
        Me.lblSeqskCd_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeqskNm1_Old
        '
        Me.lblSeqskNm1_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskNm1_Old.Location = New System.Drawing.Point(200, 1)
        Me.lblSeqskNm1_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskNm1_Old.Name = "lblSeqskNm1_Old"
        Me.lblSeqskNm1_Old.Size = New System.Drawing.Size(290, 19)
        Me.lblSeqskNm1_Old.TabIndex = 2
        Me.lblSeqskNm1_Old.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskNm1_Old.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeqsk_Title_Old
        '
        Me.lblSeqsk_Title_Old.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSeqsk_Title_Old.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeqsk_Title_Old.ForeColor = System.Drawing.Color.Black
        Me.lblSeqsk_Title_Old.Location = New System.Drawing.Point(0, 1)
        Me.lblSeqsk_Title_Old.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqsk_Title_Old.Name = "lblSeqsk_Title_Old"
        Me.lblSeqsk_Title_Old.Size = New System.Drawing.Size(80, 19)
        Me.lblSeqsk_Title_Old.TabIndex = 0
        Me.lblSeqsk_Title_Old.Text = "請求先"
        Me.lblSeqsk_Title_Old.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpNew
        '
        Me.grpNew.Controls.Add(Me.pnlNew)
        Me.grpNew.ForeColor = System.Drawing.Color.Blue
        Me.grpNew.Location = New System.Drawing.Point(2, 107)
        Me.grpNew.Name = "grpNew"
        Me.grpNew.Size = New System.Drawing.Size(510, 46)
        Me.grpNew.TabIndex = 2
        Me.grpNew.TabStop = False
        Me.grpNew.Text = "新伝票"
        '
        'pnlNew
        '
        Me.pnlNew.Controls.Add(Me.lblSeqskNm2_New)
        Me.pnlNew.Controls.Add(Me.txtSeqskCd_New)
        Me.pnlNew.Controls.Add(Me.lblSeqskNm1_New)
        Me.pnlNew.Controls.Add(Me.lblSeqsk_Title_New)
        Me.pnlNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNew.Location = New System.Drawing.Point(3, 16)
        Me.pnlNew.Name = "pnlNew"
        Me.pnlNew.Size = New System.Drawing.Size(504, 27)
        Me.pnlNew.TabIndex = 0
        '
        'lblSeqskNm2_New
        '
        Me.lblSeqskNm2_New.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskNm2_New.Location = New System.Drawing.Point(385, 6)
        Me.lblSeqskNm2_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskNm2_New.Name = "lblSeqskNm2_New"
        Me.lblSeqskNm2_New.Size = New System.Drawing.Size(40, 19)
        Me.lblSeqskNm2_New.TabIndex = 7
        Me.lblSeqskNm2_New.Text = "Ｋ"
        Me.lblSeqskNm2_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSeqskNm2_New.Visible = False
        '
        'txtSeqskCd_New
        '
        Me.txtSeqskCd_New.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSeqskCd_New.AllowSpace = GrapeCity.Win.Editors.AllowSpace.[Default]
        Me.txtSeqskCd_New.BackColor = System.Drawing.Color.White
        Me.txtSeqskCd_New.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeqskCd_New.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSeqskCd_New.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSeqskCd_New.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSeqskCd_New.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSeqskCd_New.ForeColor = System.Drawing.Color.Black
        Me.txtSeqskCd_New.Format = "Aa9#"
        Me.txtSeqskCd_New.HighlightText = True
        Me.txtSeqskCd_New.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeqskCd_New.Location = New System.Drawing.Point(80, 1)
        Me.txtSeqskCd_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtSeqskCd_New.MaxLength = 13
        Me.txtSeqskCd_New.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSeqskCd_New.Name = "txtSeqskCd_New"
        Me.txtSeqskCd_New.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtSeqskCd_New.Size = New System.Drawing.Size(120, 19)
        Me.txtSeqskCd_New.TabIndex = 1
        Me.txtSeqskCd_New.Text = "XXXXQX-XXXXQX"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblSeqskNm1_New
        '
        Me.lblSeqskNm1_New.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskNm1_New.Location = New System.Drawing.Point(200, 1)
        Me.lblSeqskNm1_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskNm1_New.Name = "lblSeqskNm1_New"
        Me.lblSeqskNm1_New.Size = New System.Drawing.Size(290, 19)
        Me.lblSeqskNm1_New.TabIndex = 2
        Me.lblSeqskNm1_New.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblSeqskNm1_New.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeqsk_Title_New
        '
        Me.lblSeqsk_Title_New.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSeqsk_Title_New.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSeqsk_Title_New.ForeColor = System.Drawing.Color.Black
        Me.lblSeqsk_Title_New.Location = New System.Drawing.Point(0, 1)
        Me.lblSeqsk_Title_New.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqsk_Title_New.Name = "lblSeqsk_Title_New"
        Me.lblSeqsk_Title_New.Size = New System.Drawing.Size(80, 19)
        Me.lblSeqsk_Title_New.TabIndex = 0
        Me.lblSeqsk_Title_New.Text = "請求先"
        Me.lblSeqsk_Title_New.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(205, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 48)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "↓"
        '
        'FRM_D71_004
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(514, 201)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpNew)
        Me.Controls.Add(Me.grpOld)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_D71_004"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = C_GAMEN_NAME
        Me.tlpFoot.ResumeLayout(False)
        Me.grpOld.ResumeLayout(False)
        Me.pnlOld.ResumeLayout(False)
        Me.grpNew.ResumeLayout(False)
        Me.pnlNew.ResumeLayout(False)
        CType(Me.txtSeqskCd_New, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpFoot As TableLayoutPanel
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents grpOld As GroupBox
    Friend WithEvents pnlOld As Panel
    Friend WithEvents lblSeqskNm1_Old As Label
    Friend WithEvents lblSeqsk_Title_Old As Label
    Friend WithEvents grpNew As GroupBox
    Friend WithEvents pnlNew As Panel
    Friend WithEvents lblSeqskNm1_New As Label
    Friend WithEvents lblSeqsk_Title_New As Label
    Friend WithEvents lblSeqskCd_Old As Label
    Friend WithEvents txtSeqskCd_New As Ctl_GcColorText
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSeqskNm2_New As Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
