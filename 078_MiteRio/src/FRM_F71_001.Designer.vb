<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_F71_001
    Inherits MiteRio.FRM_COM01_001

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
        Dim dateYearDisplayField1 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim dateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim dateMonthDisplayField1 As GrapeCity.Win.Editors.Fields.DateMonthDisplayField = New GrapeCity.Win.Editors.Fields.DateMonthDisplayField()
        Dim dateLiteralDisplayField2 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim dateYearField1 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Dim dateMonthField1 As GrapeCity.Win.Editors.Fields.DateMonthField = New GrapeCity.Win.Editors.Fields.DateMonthField()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtKessanYm = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.lblKessanYmd = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkKihonKeijo = New MiteRio.Ctl_ColorCheck()
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlKessanType = New System.Windows.Forms.Panel()
        Me.radHonKessan = New MiteRio.Ctl_ColorRadio()
        Me.radGetujiKessan = New MiteRio.Ctl_ColorRadio()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtKessanYm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKessanType.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 192)
        Me.pnlFoot.Size = New System.Drawing.Size(800, 42)
        Me.pnlFoot.TabIndex = 3
        '
        'btnF5
        '
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.Text = "ﾘｽﾄ作成"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(800, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "会社決算処理"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.Label2)
        Me.pnl1.Controls.Add(Me.pnlKessanType)
        Me.pnl1.Controls.Add(Me.Label1)
        Me.pnl1.Controls.Add(Me.txtKessanYm)
        Me.pnl1.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnl1.Controls.Add(Me.chkKihonKeijo)
        Me.pnl1.Controls.Add(Me.Label8)
        Me.pnl1.Controls.Add(Me.lblSetumei)
        Me.pnl1.Controls.Add(Me.lblKessanYmd)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(800, 158)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(688, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'txtKessanYm
        '
        Me.txtKessanYm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtKessanYm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKessanYm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKessanYm.DisabledForeColor = System.Drawing.Color.Black
        dateLiteralDisplayField1.Text = "年"
        dateMonthDisplayField1.ShowLeadingZero = True
        dateLiteralDisplayField2.Text = "月"
        Me.txtKessanYm.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {dateYearDisplayField1, dateLiteralDisplayField1, dateMonthDisplayField1, dateLiteralDisplayField2})
        Me.txtKessanYm.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.MonthCalendar
        Me.txtKessanYm.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {dateYearField1, dateMonthField1})
        Me.txtKessanYm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtKessanYm.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKessanYm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKessanYm.Location = New System.Drawing.Point(140, 40)
        Me.txtKessanYm.Name = "txtKessanYm"
        Me.txtKessanYm.orgDisableArrowKeys = False
        Me.txtKessanYm.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.MovePrev
        Me.txtKessanYm.orgMaxValue = "9999/12/31"
        Me.txtKessanYm.orgMinValue = "0001/01/01"
        Me.txtKessanYm.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.GcShortcut1.SetShortcuts(Me.txtKessanYm, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2, System.Windows.Forms.Keys.F5, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys)}, New Object() {Me.txtKessanYm, Me.txtKessanYm, Me.txtKessanYm}, New String() {"ShortcutClear", "SetNow", "ApplyRecommendedValue"}))
        Me.txtKessanYm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtKessanYm.Size = New System.Drawing.Size(106, 19)
        Me.txtKessanYm.TabIndex = 1
        Me.txtKessanYm.Value = New Date(2014, 5, 23, 17, 32, 10, 0)
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'lblSetumei
        '
        Me.lblSetumei.AutoSize = True
        Me.lblSetumei.BackColor = System.Drawing.Color.Transparent
        Me.lblSetumei.ForeColor = System.Drawing.Color.Black
        Me.lblSetumei.Location = New System.Drawing.Point(45, 74)
        Me.lblSetumei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(455, 13)
        Me.lblSetumei.TabIndex = 9
        Me.lblSetumei.Text = "請求期間が会社決算日をまたがる売上の決算用調整伝票を作成します。"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKessanYmd
        '
        Me.lblKessanYmd.AutoSize = True
        Me.lblKessanYmd.BackColor = System.Drawing.Color.Transparent
        Me.lblKessanYmd.ForeColor = System.Drawing.Color.Black
        Me.lblKessanYmd.Location = New System.Drawing.Point(367, 43)
        Me.lblKessanYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKessanYmd.Name = "lblKessanYmd"
        Me.lblKessanYmd.Size = New System.Drawing.Size(63, 13)
        Me.lblKessanYmd.TabIndex = 2
        Me.lblKessanYmd.Text = "99月99日"
        Me.lblKessanYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(45, 131)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(609, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "※　「リスト作成」は作成予定の売上伝票リストを出力します。実際には伝票は作成しません。"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkKihonKeijo
        '
        Me.chkKihonKeijo.AutoSize = True
        Me.chkKihonKeijo.Location = New System.Drawing.Point(433, 42)
        Me.chkKihonKeijo.Name = "chkKihonKeijo"
        Me.chkKihonKeijo.Size = New System.Drawing.Size(138, 17)
        Me.chkKihonKeijo.TabIndex = 3
        Me.chkKihonKeijo.Text = "基本料も計上する"
        Me.chkKihonKeijo.UseVisualStyleBackColor = True
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(35, 40)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(104, 19)
        Me.lblSimeYmd_Title.TabIndex = 12
        Me.lblSimeYmd_Title.Text = "月次決算年月"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(35, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "決算種類"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlKessanType
        '
        Me.pnlKessanType.Controls.Add(Me.radHonKessan)
        Me.pnlKessanType.Controls.Add(Me.radGetujiKessan)
        Me.pnlKessanType.Location = New System.Drawing.Point(140, 11)
        Me.pnlKessanType.Name = "pnlKessanType"
        Me.pnlKessanType.Size = New System.Drawing.Size(180, 19)
        Me.pnlKessanType.TabIndex = 0
        '
        'radHonKessan
        '
        Me.radHonKessan.AutoSize = True
        Me.radHonKessan.Location = New System.Drawing.Point(90, 1)
        Me.radHonKessan.Name = "radHonKessan"
        Me.radHonKessan.Size = New System.Drawing.Size(67, 17)
        Me.radHonKessan.TabIndex = 1
        Me.radHonKessan.TabStop = True
        Me.radHonKessan.Text = "本決算"
        Me.radHonKessan.UseVisualStyleBackColor = True
        '
        'radGetujiKessan
        '
        Me.radGetujiKessan.AutoSize = True
        Me.radGetujiKessan.Location = New System.Drawing.Point(3, 1)
        Me.radGetujiKessan.Name = "radGetujiKessan"
        Me.radGetujiKessan.Size = New System.Drawing.Size(81, 17)
        Me.radGetujiKessan.TabIndex = 0
        Me.radGetujiKessan.TabStop = True
        Me.radGetujiKessan.Text = "月次決算"
        Me.radGetujiKessan.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(275, 40)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "会社決算日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_F71_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 234)
        Me.Name = "FRM_F71_001"
        Me.Text = "会社決算処理"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.txtKessanYm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKessanType.ResumeLayout(False)
        Me.pnlKessanType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents lblKessanYmd As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkKihonKeijo As Ctl_ColorCheck
    Friend WithEvents txtKessanYm As Ctl_GcColorDate_NoFormat
    Friend WithEvents DropDownButton2 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblSimeYmd_Title As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents pnlKessanType As Panel
    Friend WithEvents radHonKessan As Ctl_ColorRadio
    Friend WithEvents radGetujiKessan As Ctl_ColorRadio
    Friend WithEvents Label1 As Label
End Class
