Partial Class FRM_M32_001
    Inherits FRM_COM01_001

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M32_001))
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(17, 26)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(80, 19)
        Me.Label68.TabIndex = 75
        Me.Label68.Text = "締切形式"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(17, 47)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(80, 19)
        Me.Label67.TabIndex = 75
        Me.Label67.Text = "締日"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(17, 68)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(80, 19)
        Me.Label62.TabIndex = 75
        Me.Label62.Text = "請求先"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(639, 47)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(87, 19)
        Me.Label26.TabIndex = 75
        Me.Label26.Text = "営業担当"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItiranHinBnr1
        '
        Me.lblItiranHinBnr1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblItiranHinBnr1.Location = New System.Drawing.Point(639, 26)
        Me.lblItiranHinBnr1.Name = "lblItiranHinBnr1"
        Me.lblItiranHinBnr1.Size = New System.Drawing.Size(87, 19)
        Me.lblItiranHinBnr1.TabIndex = 75
        Me.lblItiranHinBnr1.Text = "得意先分類"
        Me.lblItiranHinBnr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radSearchCd
        '
        Me.radSearchCd.AutoSize = True
        Me.radSearchCd.Checked = True
        Me.radSearchCd.Location = New System.Drawing.Point(91, 31)
        Me.radSearchCd.Name = "radSearchCd"
        Me.radSearchCd.Size = New System.Drawing.Size(67, 17)
        Me.radSearchCd.TabIndex = 1
        Me.radSearchCd.TabStop = True
        Me.radSearchCd.Text = "コード"
        Me.radSearchCd.UseVisualStyleBackColor = True
        '
        'radSearchKm
        '
        Me.radSearchKm.AutoSize = True
        Me.radSearchKm.Location = New System.Drawing.Point(228, 31)
        Me.radSearchKm.Name = "radSearchKm"
        Me.radSearchKm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchKm.TabIndex = 3
        Me.radSearchKm.Text = "カナ"
        Me.radSearchKm.UseVisualStyleBackColor = True
        '
        'cboItiranJigyou
        '
        Me.cboItiranJigyou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboItiranJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboItiranJigyou.DropDown.AllowResize = False
        Me.cboItiranJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItiranJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboItiranJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboItiranJigyou.ListHeaderPane.Visible = False
        Me.cboItiranJigyou.Location = New System.Drawing.Point(159, 8)
        Me.cboItiranJigyou.Name = "cboItiranJigyou"
        Me.cboItiranJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboItiranJigyou.Size = New System.Drawing.Size(120, 19)
        Me.cboItiranJigyou.TabIndex = 0
        '
        'radSearchNm
        '
        Me.radSearchNm.AutoSize = True
        Me.radSearchNm.Location = New System.Drawing.Point(164, 31)
        Me.radSearchNm.Name = "radSearchNm"
        Me.radSearchNm.Size = New System.Drawing.Size(53, 17)
        Me.radSearchNm.TabIndex = 2
        Me.radSearchNm.Text = "名称"
        Me.radSearchNm.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(439, 32)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "を含む"
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(514, 15)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(100, 30)
        Me.btnHyoji.TabIndex = 5
        Me.btnHyoji.Text = "表示(F1)"
        Me.btnHyoji.UseVisualStyleBackColor = False
        '
        'txtJoken
        '
        Me.txtJoken.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtJoken.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtJoken.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtJoken.DropDown.AllowDrop = False
        Me.txtJoken.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtJoken.HighlightText = True
        Me.txtJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJoken.Location = New System.Drawing.Point(297, 29)
        Me.txtJoken.MaxLength = 80
        Me.txtJoken.MaxLengthUnit = CType(1, GrapeCity.Win.Editors.LengthUnit)
        Me.txtJoken.Name = "txtJoken"
        Me.txtJoken.Size = New System.Drawing.Size(136, 19)
        Me.txtJoken.TabIndex = 4
        Me.txtJoken.Text = "9999"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(88, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 19)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "事業所"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(10, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "検索条件"
        '
        'pnlSetumei
        '
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 531)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(908, 35)
        Me.pnlSetumei.TabIndex = 49
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(773, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'FRM_M32_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(908, 566)
        Me.Controls.Add(Me.pnlKobetu)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FRM_M32_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.Controls.SetChildIndex(Me.pnlKobetu, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlFurikae.ResumeLayout(False)
        Me.pnlFurikae.PerformLayout()
        Me.pnlJidoHikiKozaFl.ResumeLayout(False)
        Me.pnlJidoHikiKozaFl.PerformLayout()
        Me.pnlJidoKozaSyu.ResumeLayout(False)
        Me.pnlJidoKozaSyu.PerformLayout()
        CType(Me.txtJidoMeigi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoKozaNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoSitenNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoSitenCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoBankNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJidoBankCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiran.ResumeLayout(False)
        CType(Me.txtItiranDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranMstCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranStr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItiranCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMaster_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKobetu.ResumeLayout(False)
        Me.pnlKobetuBody.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.txtTkaKakeRateKihon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyuruiKihon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHosyoNissu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKensyuPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHikitoriPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHosyoSeq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNhnPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRateRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTkaKakeRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyuruiRent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNhnSeqPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTkaSyurui, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.txtIraininNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaijinHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYayoiHjo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTesuuryoFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTokskSyubetu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSekPrnFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSousaiSirskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBugyoTorisk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTegataSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKozaCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKngHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxHsuFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGenkakeFl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.txtChuketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNyukinGrpKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSeqskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCdTudo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSime.ResumeLayout(False)
        Me.pnlSime.PerformLayout()
        CType(Me.cboSimeYmd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_r_day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_t_day, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_t_gak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYsn_r_gak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboChuketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHonketKaisyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboHonketD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisyuCd1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.txtBikou3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSiyoKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaxno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBikou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeisyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItiranHead.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlItiranJoken.ResumeLayout(False)
        Me.pnlItiranJoken.PerformLayout()
        Me.grpJokenSyosai.ResumeLayout(False)
        Me.grpJokenSyosai.PerformLayout()
        CType(Me.txtFindAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindSimebi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.txtFindSeqskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindEigTntCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFindTokskBnrCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboItiranJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJoken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
