<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LG06_001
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
        Dim DateYearDisplayField1 As GrapeCity.Win.Editors.Fields.DateYearDisplayField = New GrapeCity.Win.Editors.Fields.DateYearDisplayField()
        Dim DateLiteralDisplayField1 As GrapeCity.Win.Editors.Fields.DateLiteralDisplayField = New GrapeCity.Win.Editors.Fields.DateLiteralDisplayField()
        Dim DateYearField1 As GrapeCity.Win.Editors.Fields.DateYearField = New GrapeCity.Win.Editors.Fields.DateYearField()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtNendo = New MiteRio.Ctl_GcColorDate_NoFormat(Me.components)
        Me.lblPrinterFormal = New System.Windows.Forms.Label()
        Me.cboPrinter = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.chkHaitiItiran = New MiteRio.Ctl_ColorCheck()
        Me.chkJissekiHoukoku = New MiteRio.Ctl_ColorCheck()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlJyuState = New System.Windows.Forms.Panel()
        Me.radBaseInYmd = New MiteRio.Ctl_ColorRadio()
        Me.radBaseOutYmd = New MiteRio.Ctl_ColorRadio()
        Me.lblKikanYmdTo = New System.Windows.Forms.Label()
        Me.lblNoUsed02 = New System.Windows.Forms.Label()
        Me.lblKikanYmdFr = New System.Windows.Forms.Label()
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport8.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtNendo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlJyuState.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 218)
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "貸渡実績報告書"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 184)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtNendo)
        Me.Panel1.Controls.Add(Me.lblPrinterFormal)
        Me.Panel1.Controls.Add(Me.cboPrinter)
        Me.Panel1.Controls.Add(Me.chkHaitiItiran)
        Me.Panel1.Controls.Add(Me.chkJissekiHoukoku)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.pnlJyuState)
        Me.Panel1.Controls.Add(Me.lblKikanYmdTo)
        Me.Panel1.Controls.Add(Me.lblNoUsed02)
        Me.Panel1.Controls.Add(Me.lblKikanYmdFr)
        Me.Panel1.Controls.Add(Me.lblNoUsed01)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 180)
        Me.Panel1.TabIndex = 0
        '
        'txtNendo
        '
        Me.txtNendo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.txtNendo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        DateYearDisplayField1.ShowLeadingZero = True
        DateLiteralDisplayField1.Text = "年度"
        Me.txtNendo.DisplayFields.AddRange(New GrapeCity.Win.Editors.Fields.DateDisplayField() {DateYearDisplayField1, DateLiteralDisplayField1})
        Me.txtNendo.DropDown.AllowDrop = False
        Me.txtNendo.DropDownCalendar.CalendarType = GrapeCity.Win.Editors.CalendarType.GregorianCalendar
        Me.txtNendo.Fields.AddRange(New GrapeCity.Win.Editors.Fields.DateField() {DateYearField1})
        Me.txtNendo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtNendo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNendo.Location = New System.Drawing.Point(114, 25)
        Me.txtNendo.Name = "txtNendo"
        Me.txtNendo.orgDisableArrowKeys = False
        Me.txtNendo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.AllowNull
        Me.txtNendo.orgMaxValue = "9999/12/31"
        Me.txtNendo.orgMinValue = "0001/01/01"
        Me.txtNendo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtNendo.Size = New System.Drawing.Size(70, 21)
        Me.txtNendo.TabIndex = 36
        Me.txtNendo.Value = New Date(2014, 1, 9, 14, 8, 42, 0)
        '
        'lblPrinterFormal
        '
        Me.lblPrinterFormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblPrinterFormal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinterFormal.ForeColor = System.Drawing.Color.Black
        Me.lblPrinterFormal.Location = New System.Drawing.Point(37, 129)
        Me.lblPrinterFormal.Name = "lblPrinterFormal"
        Me.lblPrinterFormal.Size = New System.Drawing.Size(77, 19)
        Me.lblPrinterFormal.TabIndex = 35
        Me.lblPrinterFormal.Text = "プリンタ"
        Me.lblPrinterFormal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboPrinter
        '
        Me.cboPrinter.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disable
        Me.cboPrinter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboPrinter.DropDown.AllowResize = False
        Me.cboPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboPrinter.ListHeaderPane.Visible = False
        Me.cboPrinter.Location = New System.Drawing.Point(114, 129)
        Me.cboPrinter.Name = "cboPrinter"
        Me.cboPrinter.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboPrinter.Size = New System.Drawing.Size(480, 19)
        Me.cboPrinter.TabIndex = 34
        '
        'chkHaitiItiran
        '
        Me.chkHaitiItiran.AutoSize = True
        Me.chkHaitiItiran.Location = New System.Drawing.Point(120, 71)
        Me.chkHaitiItiran.Name = "chkHaitiItiran"
        Me.chkHaitiItiran.Size = New System.Drawing.Size(222, 17)
        Me.chkHaitiItiran.TabIndex = 33
        Me.chkHaitiItiran.Text = "事務所別車種別配置車両一覧表"
        Me.chkHaitiItiran.UseVisualStyleBackColor = True
        '
        'chkJissekiHoukoku
        '
        Me.chkJissekiHoukoku.AutoSize = True
        Me.chkJissekiHoukoku.Location = New System.Drawing.Point(120, 49)
        Me.chkJissekiHoukoku.Name = "chkJissekiHoukoku"
        Me.chkJissekiHoukoku.Size = New System.Drawing.Size(124, 17)
        Me.chkJissekiHoukoku.TabIndex = 32
        Me.chkJissekiHoukoku.Text = "貸渡実績報告書"
        Me.chkJissekiHoukoku.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(275, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "集計"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlJyuState
        '
        Me.pnlJyuState.BackColor = System.Drawing.Color.Transparent
        Me.pnlJyuState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlJyuState.Controls.Add(Me.radBaseInYmd)
        Me.pnlJyuState.Controls.Add(Me.radBaseOutYmd)
        Me.pnlJyuState.Location = New System.Drawing.Point(352, 47)
        Me.pnlJyuState.Name = "pnlJyuState"
        Me.pnlJyuState.Size = New System.Drawing.Size(240, 19)
        Me.pnlJyuState.TabIndex = 30
        '
        'radBaseInYmd
        '
        Me.radBaseInYmd.AutoSize = True
        Me.radBaseInYmd.Location = New System.Drawing.Point(122, 0)
        Me.radBaseInYmd.Name = "radBaseInYmd"
        Me.radBaseInYmd.Size = New System.Drawing.Size(109, 17)
        Me.radBaseInYmd.TabIndex = 2
        Me.radBaseInYmd.Text = "入庫日ベース"
        Me.radBaseInYmd.UseVisualStyleBackColor = True
        '
        'radBaseOutYmd
        '
        Me.radBaseOutYmd.AutoSize = True
        Me.radBaseOutYmd.Checked = True
        Me.radBaseOutYmd.Location = New System.Drawing.Point(4, 0)
        Me.radBaseOutYmd.Name = "radBaseOutYmd"
        Me.radBaseOutYmd.Size = New System.Drawing.Size(109, 17)
        Me.radBaseOutYmd.TabIndex = 0
        Me.radBaseOutYmd.TabStop = True
        Me.radBaseOutYmd.Text = "出庫日ベース"
        Me.radBaseOutYmd.UseVisualStyleBackColor = True
        '
        'lblKikanYmdTo
        '
        Me.lblKikanYmdTo.AutoSize = True
        Me.lblKikanYmdTo.Location = New System.Drawing.Point(364, 29)
        Me.lblKikanYmdTo.Name = "lblKikanYmdTo"
        Me.lblKikanYmdTo.Size = New System.Drawing.Size(77, 13)
        Me.lblKikanYmdTo.TabIndex = 28
        Me.lblKikanYmdTo.Text = "9999/99/99"
        '
        'lblNoUsed02
        '
        Me.lblNoUsed02.AutoSize = True
        Me.lblNoUsed02.Location = New System.Drawing.Point(338, 29)
        Me.lblNoUsed02.Name = "lblNoUsed02"
        Me.lblNoUsed02.Size = New System.Drawing.Size(21, 13)
        Me.lblNoUsed02.TabIndex = 27
        Me.lblNoUsed02.Text = "～"
        '
        'lblKikanYmdFr
        '
        Me.lblKikanYmdFr.AutoSize = True
        Me.lblKikanYmdFr.Location = New System.Drawing.Point(256, 29)
        Me.lblKikanYmdFr.Name = "lblKikanYmdFr"
        Me.lblKikanYmdFr.Size = New System.Drawing.Size(77, 13)
        Me.lblKikanYmdFr.TabIndex = 26
        Me.lblKikanYmdFr.Text = "9999/99/99"
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.AutoSize = True
        Me.lblNoUsed01.Location = New System.Drawing.Point(215, 29)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(35, 13)
        Me.lblNoUsed01.TabIndex = 25
        Me.lblNoUsed01.Text = "期間"
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(120, 101)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 8
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "出力"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(37, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = ""
        '
        'FRM_LG06_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 260)
        Me.Name = "FRM_LG06_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtNendo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlJyuState.ResumeLayout(False)
        Me.pnlJyuState.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport8.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlJyuState As System.Windows.Forms.Panel
    Friend WithEvents radBaseInYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radBaseOutYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblKikanYmdTo As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents lblKikanYmdFr As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents lblPrinterFormal As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As MiteRio.Ctl_GcColorCombo
    Friend WithEvents chkHaitiItiran As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkJissekiHoukoku As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNendo As Ctl_GcColorDate_NoFormat
End Class
