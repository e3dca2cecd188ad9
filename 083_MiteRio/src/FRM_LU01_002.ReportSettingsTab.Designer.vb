Partial Class FRM_LU01_002
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''デザイナーのサポートに必要なメソッドです。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_LU01_002))
        Me.Label43.Location = New System.Drawing.Point(238, 99)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(77, 19)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "部課"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label38.Location = New System.Drawing.Point(16, 77)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(77, 19)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "得意先締日"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(457, 99)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(77, 19)
        Me.Label44.TabIndex = 4
        Me.Label44.Text = "担当者"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(16, 33)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(77, 19)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "得意先区分"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(16, 99)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(77, 19)
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "事業所"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(16, 55)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(77, 19)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "得意先分類"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(16, 198)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 19)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "商品分類"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(16, 174)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(77, 19)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "商品区分"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage6.Controls.Add(Me.pnl6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 23)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(722, 273)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "帳票設定"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'pnl6
        '
        Me.pnl6.Controls.Add(Me.Label71)
        Me.pnl6.Controls.Add(Me.Label72)
        Me.pnl6.Controls.Add(Me.txtDataStartLine)
        Me.pnl6.Controls.Add(Me.txtPageRowCount)
        Me.pnl6.Controls.Add(Me.Label76)
        Me.pnl6.Controls.Add(Me.Label77)
        Me.pnl6.Controls.Add(Me.txtDesignSheetNm)
        Me.pnl6.Controls.Add(Me.btnShowDesignXls)
        Me.pnl6.Controls.Add(Me.Label51)
        Me.pnl6.Controls.Add(Me.Label46)
        Me.pnl6.Controls.Add(Me.chkKaiPage)
        Me.pnl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl6.Location = New System.Drawing.Point(3, 3)
        Me.pnl6.Name = "pnl6"
        Me.pnl6.Size = New System.Drawing.Size(716, 267)
        Me.pnl6.TabIndex = 1
        '
        'txtDesignSheetNm
        '
        Me.txtDesignSheetNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDesignSheetNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        CType(Me.txtDesignSheetNm, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDesignSheetNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDesignSheetNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDesignSheetNm.HighlightText = True
        CType(Me.txtDesignSheetNm, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDesignSheetNm.Location = New System.Drawing.Point(151, 33)
        Me.txtDesignSheetNm.MaxLength = 30
        Me.txtDesignSheetNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.[Byte]
        Me.txtDesignSheetNm.Name = "txtDesignSheetNm"
        Me.txtDesignSheetNm.Size = New System.Drawing.Size(224, 19)
        Me.txtDesignSheetNm.TabIndex = 1
        Me.txtDesignSheetNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnShowDesignXls
        '
        Me.btnShowDesignXls.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnShowDesignXls.ForeColor = System.Drawing.Color.White
        Me.btnShowDesignXls.Location = New System.Drawing.Point(381, 30)
        Me.btnShowDesignXls.Name = "btnShowDesignXls"
        Me.btnShowDesignXls.Size = New System.Drawing.Size(205, 25)
        Me.btnShowDesignXls.TabIndex = 2
        Me.btnShowDesignXls.Text = "デザインファイルを表示(&H)"
        Me.btnShowDesignXls.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label51.Location = New System.Drawing.Point(15, 33)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(135, 19)
        Me.Label51.TabIndex = 28
        Me.Label51.Text = "デザインシート名"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(15, 11)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(77, 19)
        Me.Label46.TabIndex = 27
        Me.Label46.Text = "改ページ"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKaiPage
        '
        Me.chkKaiPage.AutoSize = True
        Me.chkKaiPage.Location = New System.Drawing.Point(98, 13)
        Me.chkKaiPage.Name = "chkKaiPage"
        Me.chkKaiPage.Size = New System.Drawing.Size(222, 17)
        Me.chkKaiPage.TabIndex = 0
        Me.chkKaiPage.Text = "帳票を並べ替え1で改ﾍﾟｰｼﾞする"
        Me.chkKaiPage.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(27, 364)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 19)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "プリンタ"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(631, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(531, 360)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 27)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboPrinter.BackColor = System.Drawing.Color.White
        CType(Me.cboPrinter, GrapeCity.Win.Editors.EditBase).ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.cboPrinter.DropDown, GrapeCity.Win.Editors.DropDown).AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboPrinter.ForeColor = System.Drawing.Color.Black
        CType(Me.cboPrinter, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(105, 364)
        Me.cboPrinter.Name = "cboPrinter"
        CType(Me.cboPrinter, GrapeCity.Win.Editors.EditBase).Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(400, 19)
        Me.cboPrinter.TabIndex = 10
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(220, 97)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(63, 13)
        Me.Label71.TabIndex = 53
        Me.Label71.Text = "行目から"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(220, 75)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(21, 13)
        Me.Label72.TabIndex = 54
        Me.Label72.Text = "行"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDataStartLine
        '
        Me.txtDataStartLine.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDataStartLine.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtDataStartLine.DropDown.AllowDrop = False
        CType(Me.txtDataStartLine, GrapeCity.Win.Editors.FieldsEditorControl).FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDataStartLine.HighlightText = True
        CType(Me.txtDataStartLine, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDataStartLine.Location = New System.Drawing.Point(151, 94)
        Me.txtDataStartLine.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtDataStartLine.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDataStartLine.Name = "txtDataStartLine"
        Me.txtDataStartLine.orgDisableArrowKeys = False
        Me.txtDataStartLine.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtDataStartLine.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtDataStartLine.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtDataStartLine.Size = New System.Drawing.Size(63, 19)
        Me.txtDataStartLine.Spin.AllowSpin = False
        Me.txtDataStartLine.Spin.SpinOnKeys = False
        Me.txtDataStartLine.Spin.SpinOnWheel = False
        Me.txtDataStartLine.Spin.Wrap = False
        Me.txtDataStartLine.TabIndex = 50
        Me.txtDataStartLine.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtPageRowCount
        '
        Me.txtPageRowCount.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPageRowCount.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtPageRowCount.DropDown.AllowDrop = False
        CType(Me.txtPageRowCount, GrapeCity.Win.Editors.FieldsEditorControl).FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPageRowCount.HighlightText = True
        CType(Me.txtPageRowCount, GrapeCity.Win.Editors.EditBase).ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPageRowCount.Location = New System.Drawing.Point(151, 72)
        Me.txtPageRowCount.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtPageRowCount.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageRowCount.Name = "txtPageRowCount"
        Me.txtPageRowCount.orgDisableArrowKeys = False
        Me.txtPageRowCount.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Keep
        Me.txtPageRowCount.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtPageRowCount.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtPageRowCount.Size = New System.Drawing.Size(63, 19)
        Me.txtPageRowCount.Spin.AllowSpin = False
        Me.txtPageRowCount.Spin.SpinOnKeys = False
        Me.txtPageRowCount.Spin.SpinOnWheel = False
        Me.txtPageRowCount.Spin.Wrap = False
        Me.txtPageRowCount.TabIndex = 49
        Me.txtPageRowCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label76.Location = New System.Drawing.Point(15, 94)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(135, 19)
        Me.Label76.TabIndex = 51
        Me.Label76.Text = "データ開始行"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label77.Location = New System.Drawing.Point(15, 72)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(135, 19)
        Me.Label77.TabIndex = 52
        Me.Label77.Text = "１ﾍﾟｰｼﾞ行数"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_LU01_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(744, 396)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.cboPrinter)
        Me.Controls.Add(Me.tab1)
        Me.Controls.Add(Me.menuKoumoku)
        Me.Controls.Add(Me.Label21)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_LU01_002"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "売上明細表　詳細設定"
        Me.menuKoumoku.ResumeLayout(False)
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.pnlTab1.ResumeLayout(False)
        Me.pnlTab1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.cboZeiSyutuHou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.pnlTab2.ResumeLayout(False)
        Me.pnlTab2.PerformLayout()
        Me.pnlKoumokuGoukei.ResumeLayout(False)
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.pnlTab3.ResumeLayout(False)
        Me.pnlTab3.PerformLayout()
        CType(Me.txtTokskCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeibiUriNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeibiUriNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJyuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTorihiki.ResumeLayout(False)
        Me.pnlTorihiki.PerformLayout()
        CType(Me.txtDenNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.pnlTab4.ResumeLayout(False)
        Me.pnlTab4.PerformLayout()
        CType(Me.txtIdleNissuTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIdleNissuFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHosyoNissuTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHosyoNissuFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHinSyuRm3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHinSyuRm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKadouNissuTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKadouNissuFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanToTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanToFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFromTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanFromFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHaitKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenkaTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDenkuRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTankaTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSoukoCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMark.ResumeLayout(False)
        Me.pnlMark.PerformLayout()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHinSyuRm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTankaFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenkaFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.pnlTab5.ResumeLayout(False)
        Me.pnlTab5.PerformLayout()
        Me.pnlHsk.ResumeLayout(False)
        Me.pnlHsk.PerformLayout()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokSime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokBukaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.pnl6.ResumeLayout(False)
        Me.pnl6.PerformLayout()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
