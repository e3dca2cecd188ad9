<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU04_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radKakutei_Sumi = New MiteRio.Ctl_ColorRadio()
        Me.radKakutei_Mi = New MiteRio.Ctl_ColorRadio()
        Me.radKakutei_All = New MiteRio.Ctl_ColorRadio()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radSortHenkYmd = New MiteRio.Ctl_ColorRadio()
        Me.radSortToksk = New MiteRio.Ctl_ColorRadio()
        Me.radSortKensyuNo = New MiteRio.Ctl_ColorRadio()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtHanbaiHinNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtGenbaNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtKensyuNoFr = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKensyuNoTo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtLeaseEndYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHenkYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtLeaseEndYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHenkYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKensyuHinCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblKensyuHinRm = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkHanbiFukumu = New MiteRio.Ctl_ColorCheck()
        Me.chkMessonOnly = New MiteRio.Ctl_ColorCheck()
        Me.chkPreview = New MiteRio.Ctl_ColorCheck()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboJigyou = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.txtHanbaiHinNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeaseEndYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeaseEndYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHenkYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKensyuHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Size = New System.Drawing.Size(838, 42)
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
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(838, 34)
        Me.lblFrmTitle.Text = "検収一覧表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spdMain)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(838, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.cboJigyou)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.txtHanbaiHinNm)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.txtGenbaNm)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.txtKensyuNoFr)
        Me.Panel1.Controls.Add(Me.txtKensyuNoTo)
        Me.Panel1.Controls.Add(Me.txtLeaseEndYmdTo)
        Me.Panel1.Controls.Add(Me.txtHenkYmdTo)
        Me.Panel1.Controls.Add(Me.txtLeaseEndYmdFr)
        Me.Panel1.Controls.Add(Me.txtHenkYmdFr)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtKensyuHinCd)
        Me.Panel1.Controls.Add(Me.lblKensyuHinRm)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkHanbiFukumu)
        Me.Panel1.Controls.Add(Me.chkMessonOnly)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(834, 189)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radKakutei_Sumi)
        Me.Panel3.Controls.Add(Me.radKakutei_Mi)
        Me.Panel3.Controls.Add(Me.radKakutei_All)
        Me.Panel3.Location = New System.Drawing.Point(114, 90)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(274, 19)
        Me.Panel3.TabIndex = 9
        '
        'radKakutei_Sumi
        '
        Me.radKakutei_Sumi.AutoSize = True
        Me.radKakutei_Sumi.Location = New System.Drawing.Point(163, 0)
        Me.radKakutei_Sumi.Name = "radKakutei_Sumi"
        Me.radKakutei_Sumi.Size = New System.Drawing.Size(95, 17)
        Me.radKakutei_Sumi.TabIndex = 2
        Me.radKakutei_Sumi.TabStop = True
        Me.radKakutei_Sumi.Text = "確定済のみ"
        Me.radKakutei_Sumi.UseVisualStyleBackColor = True
        '
        'radKakutei_Mi
        '
        Me.radKakutei_Mi.AutoSize = True
        Me.radKakutei_Mi.Location = New System.Drawing.Point(62, 0)
        Me.radKakutei_Mi.Name = "radKakutei_Mi"
        Me.radKakutei_Mi.Size = New System.Drawing.Size(95, 17)
        Me.radKakutei_Mi.TabIndex = 1
        Me.radKakutei_Mi.TabStop = True
        Me.radKakutei_Mi.Text = "未確定のみ"
        Me.radKakutei_Mi.UseVisualStyleBackColor = True
        '
        'radKakutei_All
        '
        Me.radKakutei_All.AutoSize = True
        Me.radKakutei_All.Location = New System.Drawing.Point(3, 0)
        Me.radKakutei_All.Name = "radKakutei_All"
        Me.radKakutei_All.Size = New System.Drawing.Size(53, 17)
        Me.radKakutei_All.TabIndex = 0
        Me.radKakutei_All.TabStop = True
        Me.radKakutei_All.Text = "全て"
        Me.radKakutei_All.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(37, 90)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 19)
        Me.Label14.TabIndex = 95
        Me.Label14.Text = "検収確定"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radSortHenkYmd)
        Me.Panel2.Controls.Add(Me.radSortToksk)
        Me.Panel2.Controls.Add(Me.radSortKensyuNo)
        Me.Panel2.Location = New System.Drawing.Point(479, 111)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(321, 19)
        Me.Panel2.TabIndex = 14
        '
        'radSortHenkYmd
        '
        Me.radSortHenkYmd.AutoSize = True
        Me.radSortHenkYmd.Location = New System.Drawing.Point(224, 0)
        Me.radSortHenkYmd.Name = "radSortHenkYmd"
        Me.radSortHenkYmd.Size = New System.Drawing.Size(81, 17)
        Me.radSortHenkYmd.TabIndex = 2
        Me.radSortHenkYmd.TabStop = True
        Me.radSortHenkYmd.Text = "返却日順"
        Me.radSortHenkYmd.UseVisualStyleBackColor = True
        '
        'radSortToksk
        '
        Me.radSortToksk.AutoSize = True
        Me.radSortToksk.Location = New System.Drawing.Point(91, 0)
        Me.radSortToksk.Name = "radSortToksk"
        Me.radSortToksk.Size = New System.Drawing.Size(123, 17)
        Me.radSortToksk.TabIndex = 1
        Me.radSortToksk.TabStop = True
        Me.radSortToksk.Text = "得意先・現場順"
        Me.radSortToksk.UseVisualStyleBackColor = True
        '
        'radSortKensyuNo
        '
        Me.radSortKensyuNo.AutoSize = True
        Me.radSortKensyuNo.Location = New System.Drawing.Point(3, 0)
        Me.radSortKensyuNo.Name = "radSortKensyuNo"
        Me.radSortKensyuNo.Size = New System.Drawing.Size(81, 17)
        Me.radSortKensyuNo.TabIndex = 0
        Me.radSortKensyuNo.TabStop = True
        Me.radSortKensyuNo.Text = "検収No順"
        Me.radSortKensyuNo.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(402, 111)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 19)
        Me.Label13.TabIndex = 90
        Me.Label13.Text = "順序"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(402, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 19)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "販売品"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(633, 94)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "を含む"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(402, 69)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 19)
        Me.Label35.TabIndex = 90
        Me.Label35.Text = "現場名"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHanbaiHinNm
        '
        Me.txtHanbaiHinNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHanbaiHinNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtHanbaiHinNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHanbaiHinNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtHanbaiHinNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHanbaiHinNm.HighlightText = True
        Me.txtHanbaiHinNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHanbaiHinNm.Location = New System.Drawing.Point(479, 90)
        Me.txtHanbaiHinNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHanbaiHinNm.Name = "txtHanbaiHinNm"
        Me.txtHanbaiHinNm.Size = New System.Drawing.Size(150, 19)
        Me.txtHanbaiHinNm.TabIndex = 10
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(633, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 92
        Me.Label31.Text = "を含む"
        '
        'txtGenbaNm
        '
        Me.txtGenbaNm.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtGenbaNm.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtGenbaNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGenbaNm.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtGenbaNm.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtGenbaNm.HighlightText = True
        Me.txtGenbaNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGenbaNm.Location = New System.Drawing.Point(479, 69)
        Me.txtGenbaNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGenbaNm.Name = "txtGenbaNm"
        Me.txtGenbaNm.Size = New System.Drawing.Size(150, 19)
        Me.txtGenbaNm.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(402, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 19)
        Me.Label10.TabIndex = 88
        Me.Label10.Text = "検収No"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(582, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 89
        Me.Label12.Text = "～"
        '
        'txtKensyuNoFr
        '
        Me.txtKensyuNoFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKensyuNoFr.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKensyuNoFr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKensyuNoFr.BackColor = System.Drawing.Color.White
        Me.txtKensyuNoFr.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtKensyuNoFr.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKensyuNoFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKensyuNoFr.ForeColor = System.Drawing.Color.Black
        Me.txtKensyuNoFr.Format = "9"
        Me.txtKensyuNoFr.HighlightText = True
        Me.txtKensyuNoFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuNoFr.Location = New System.Drawing.Point(479, 27)
        Me.txtKensyuNoFr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKensyuNoFr.Name = "txtKensyuNoFr"
        Me.txtKensyuNoFr.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtKensyuNoFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKensyuNoFr.TabIndex = 2
        Me.txtKensyuNoFr.Text = "123456789"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtKensyuNoTo
        '
        Me.txtKensyuNoTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKensyuNoTo.AcceptsTabChar = CType(2, GrapeCity.Win.Editors.TabCharMode)
        Me.txtKensyuNoTo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKensyuNoTo.BackColor = System.Drawing.Color.White
        Me.txtKensyuNoTo.ContentAlignment = System.Drawing.ContentAlignment.TopRight
        Me.txtKensyuNoTo.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKensyuNoTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKensyuNoTo.ForeColor = System.Drawing.Color.Black
        Me.txtKensyuNoTo.Format = "9"
        Me.txtKensyuNoTo.HighlightText = True
        Me.txtKensyuNoTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuNoTo.Location = New System.Drawing.Point(611, 27)
        Me.txtKensyuNoTo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKensyuNoTo.Name = "txtKensyuNoTo"
        Me.txtKensyuNoTo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtKensyuNoTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKensyuNoTo.TabIndex = 3
        Me.txtKensyuNoTo.Text = "123456789"
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'txtLeaseEndYmdTo
        '
        Me.txtLeaseEndYmdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLeaseEndYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLeaseEndYmdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLeaseEndYmdTo.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtLeaseEndYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLeaseEndYmdTo.Location = New System.Drawing.Point(611, 48)
        Me.txtLeaseEndYmdTo.Name = "txtLeaseEndYmdTo"
        Me.txtLeaseEndYmdTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtLeaseEndYmdTo.orgMaxValue = "9999/12/31"
        Me.txtLeaseEndYmdTo.orgMinValue = "0001/01/01"
        Me.txtLeaseEndYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLeaseEndYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtLeaseEndYmdTo.TabIndex = 6
        Me.txtLeaseEndYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtHenkYmdTo
        '
        Me.txtHenkYmdTo.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHenkYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkYmdTo.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHenkYmdTo.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtHenkYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkYmdTo.Location = New System.Drawing.Point(246, 27)
        Me.txtHenkYmdTo.Name = "txtHenkYmdTo"
        Me.txtHenkYmdTo.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtHenkYmdTo.orgMaxValue = "9999/12/31"
        Me.txtHenkYmdTo.orgMinValue = "0001/01/01"
        Me.txtHenkYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenkYmdTo.Size = New System.Drawing.Size(99, 19)
        Me.txtHenkYmdTo.TabIndex = 1
        Me.txtHenkYmdTo.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtLeaseEndYmdFr
        '
        Me.txtLeaseEndYmdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtLeaseEndYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtLeaseEndYmdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtLeaseEndYmdFr.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtLeaseEndYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLeaseEndYmdFr.Location = New System.Drawing.Point(479, 48)
        Me.txtLeaseEndYmdFr.Name = "txtLeaseEndYmdFr"
        Me.txtLeaseEndYmdFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtLeaseEndYmdFr.orgMaxValue = "9999/12/31"
        Me.txtLeaseEndYmdFr.orgMinValue = "0001/01/01"
        Me.txtLeaseEndYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLeaseEndYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtLeaseEndYmdFr.TabIndex = 5
        Me.txtLeaseEndYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'txtHenkYmdFr
        '
        Me.txtHenkYmdFr.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtHenkYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHenkYmdFr.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtHenkYmdFr.HighlightText = CType(2, GrapeCity.Win.Editors.HighlightText)
        Me.txtHenkYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHenkYmdFr.Location = New System.Drawing.Point(114, 27)
        Me.txtHenkYmdFr.Name = "txtHenkYmdFr"
        Me.txtHenkYmdFr.orgInvalidValueAction = CType(2, GrapeCity.Win.Editors.ValueProcessOption)
        Me.txtHenkYmdFr.orgMaxValue = "9999/12/31"
        Me.txtHenkYmdFr.orgMinValue = "0001/01/01"
        Me.txtHenkYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHenkYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtHenkYmdFr.TabIndex = 0
        Me.txtHenkYmdFr.Value = New Date(2010, 7, 8, 18, 8, 47, 0)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(582, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "～"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 83
        Me.Label6.Text = "～"
        '
        'txtKensyuHinCd
        '
        Me.txtKensyuHinCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtKensyuHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKensyuHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKensyuHinCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtKensyuHinCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtKensyuHinCd.Format = "Aa9#"
        Me.txtKensyuHinCd.HighlightText = True
        Me.txtKensyuHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKensyuHinCd.Location = New System.Drawing.Point(114, 69)
        Me.txtKensyuHinCd.MaxLength = 14
        Me.txtKensyuHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKensyuHinCd.Name = "txtKensyuHinCd"
        Me.txtKensyuHinCd.orgGenbaCdText = Nothing
        Me.txtKensyuHinCd.orgGetSoukoZaikoNotNeed = True
        Me.txtKensyuHinCd.orgHinBnrCd1Text = Nothing
        Me.txtKensyuHinCd.orgHinBnrCd2Text = Nothing
        Me.txtKensyuHinCd.orgHinBnrCd3Text = Nothing
        Me.txtKensyuHinCd.orgInvalidCdClear = True
        Me.txtKensyuHinCd.orgLabelNm1 = Nothing
        Me.txtKensyuHinCd.orgLabelNm2 = Nothing
        Me.txtKensyuHinCd.orgLabelRm = Me.lblKensyuHinRm
        Me.txtKensyuHinCd.orgNeedHinSyokeihiFl = -1
        Me.txtKensyuHinCd.orgNeedKeyDownSansyo = True
        Me.txtKensyuHinCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtKensyuHinCd.orgNeedValidCheck = True
        Me.txtKensyuHinCd.orgNeedZaikoYou = False
        Me.txtKensyuHinCd.orgNotNeedZaikoYou = False
        Me.txtKensyuHinCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtKensyuHinCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtKensyuHinCd.orgTokskCdText = Nothing
        Me.txtKensyuHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtKensyuHinCd.TabIndex = 7
        Me.txtKensyuHinCd.Text = "123456"
        '
        'lblKensyuHinRm
        '
        Me.lblKensyuHinRm.AutoSize = True
        Me.lblKensyuHinRm.Location = New System.Drawing.Point(241, 72)
        Me.lblKensyuHinRm.Name = "lblKensyuHinRm"
        Me.lblKensyuHinRm.Size = New System.Drawing.Size(147, 13)
        Me.lblKensyuHinRm.TabIndex = 82
        Me.lblKensyuHinRm.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(37, 134)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 19)
        Me.Label11.TabIndex = 80
        Me.Label11.Text = "表示"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(37, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 19)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "検収品"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(37, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 19)
        Me.Label9.TabIndex = 80
        Me.Label9.Text = "得意先"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.Ellipsis = CType(1, GrapeCity.Win.Editors.EllipsisMode)
        Me.txtTokskCd.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(114, 48)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgGenbaCdText = Nothing
        Me.txtTokskCd.orgGetSoukoZaikoNotNeed = True
        Me.txtTokskCd.orgHinBnrCd1Text = Nothing
        Me.txtTokskCd.orgHinBnrCd2Text = Nothing
        Me.txtTokskCd.orgHinBnrCd3Text = Nothing
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedHinSyokeihiFl = -1
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgNotNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.orgTokskCdText = Nothing
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 4
        Me.txtTokskCd.Text = "123456"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(241, 51)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 81
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 155)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 32
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 155)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 31
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkHanbiFukumu
        '
        Me.chkHanbiFukumu.AutoSize = True
        Me.chkHanbiFukumu.Location = New System.Drawing.Point(278, 138)
        Me.chkHanbiFukumu.Name = "chkHanbiFukumu"
        Me.chkHanbiFukumu.Size = New System.Drawing.Size(110, 17)
        Me.chkHanbiFukumu.TabIndex = 13
        Me.chkHanbiFukumu.Text = "販売品を表示"
        Me.chkHanbiFukumu.UseVisualStyleBackColor = True
        '
        'chkMessonOnly
        '
        Me.chkMessonOnly.AutoSize = True
        Me.chkMessonOnly.Location = New System.Drawing.Point(120, 138)
        Me.chkMessonOnly.Name = "chkMessonOnly"
        Me.chkMessonOnly.Size = New System.Drawing.Size(152, 17)
        Me.chkMessonOnly.TabIndex = 12
        Me.chkMessonOnly.Text = "滅失・全損ありのみ"
        Me.chkMessonOnly.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 161)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 21
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(402, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "リース止日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(37, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "返却日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(0, 189)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(834, 297)
        Me.spdMain.TabIndex = 0
        Me.spdMain.SetViewportLeftColumn(0, 0, 5)
        Me.spdMain.SetActiveViewport(0, 0, -1)
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 22
        Me.spdMain_Sheet1.ColumnHeader.RowCount = 3
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.Cells.Get(0, 1).Value = "XXXXXXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 2).Value = "XXXXXXXXXQXXXX"
        Me.spdMain_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 6).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 6).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 7).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 8).Value = "9999/99/99"
        Me.spdMain_Sheet1.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spdMain_Sheet1.Cells.Get(0, 9).Value = "XXXXXXXX9"
        Me.spdMain_Sheet1.Cells.Get(0, 10).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 11).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 12).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 14).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 15).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 16).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spdMain_Sheet1.Cells.Get(0, 17).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 17).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 18).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 18).Value = 99999999999.0R
        Me.spdMain_Sheet1.Cells.Get(0, 19).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 19).Value = 99999999999L
        Me.spdMain_Sheet1.Cells.Get(0, 20).NoteIndicatorColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.spdMain_Sheet1.Cells.Get(0, 20).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 20).Value = 99999999999.0R
        Me.spdMain_Sheet1.Cells.Get(0, 21).ParseFormatString = "n"
        Me.spdMain_Sheet1.Cells.Get(0, 21).Value = 99999999999L
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "検収No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).RowSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "得意先略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 3
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "現場名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "返却日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "検収日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "担当略名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "倉庫"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "商品ｺｰﾄﾞ"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "品名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "　"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "販売数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 10).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 11).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 12).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 13).Value = "販売単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 14).Value = "備考"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 15).RowSpan = 2
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 15).Value = "仕入先"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 16).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 17).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 18).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(1, 19).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = "検収ﾃﾞｰﾀNo"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 6).Value = "返却数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 7).Value = "整備済数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 8).Value = "リース止日"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 9).Value = "受注No"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 10).Value = "滅失数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 11).Value = "滅失単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 12).Value = "全損数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 13).Value = "全損単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 15).Value = " "
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 16).Value = "整備名"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 17).Value = "整備数"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 18).Value = "整備単価"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 19).Value = "社内整備１６７"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 20).Value = "社内整備２"
        Me.spdMain_Sheet1.ColumnHeader.Cells.Get(2, 21).Value = "社内整備３"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(2).Height = 34.0!
        Me.spdMain_Sheet1.Columns.Get(0).Label = "検収ﾃﾞｰﾀNo"
        Me.spdMain_Sheet1.Columns.Get(0).Width = 79.0!
        Me.spdMain_Sheet1.Columns.Get(1).Width = 69.0!
        Me.spdMain_Sheet1.Columns.Get(2).Width = 54.0!
        Me.spdMain_Sheet1.Columns.Get(3).Width = 54.0!
        Me.spdMain_Sheet1.Columns.Get(4).Width = 148.0!
        Me.spdMain_Sheet1.Columns.Get(5).Width = 223.0!
        Me.spdMain_Sheet1.Columns.Get(6).Label = "返却数"
        Me.spdMain_Sheet1.Columns.Get(6).Locked = False
        Me.spdMain_Sheet1.Columns.Get(6).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(7).Label = "整備済数"
        Me.spdMain_Sheet1.Columns.Get(7).Locked = False
        Me.spdMain_Sheet1.Columns.Get(7).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(8).Label = "リース止日"
        Me.spdMain_Sheet1.Columns.Get(8).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(9).Label = "受注No"
        Me.spdMain_Sheet1.Columns.Get(9).Width = 68.0!
        Me.spdMain_Sheet1.Columns.Get(10).Label = "滅失数"
        Me.spdMain_Sheet1.Columns.Get(10).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(11).Label = "滅失単価"
        Me.spdMain_Sheet1.Columns.Get(11).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(12).Label = "全損数"
        Me.spdMain_Sheet1.Columns.Get(12).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(13).Label = "全損単価"
        Me.spdMain_Sheet1.Columns.Get(13).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(14).Width = 148.0!
        Me.spdMain_Sheet1.Columns.Get(15).Label = " "
        Me.spdMain_Sheet1.Columns.Get(15).Width = 146.0!
        Me.spdMain_Sheet1.Columns.Get(16).Label = "整備名"
        Me.spdMain_Sheet1.Columns.Get(16).Width = 257.0!
        Me.spdMain_Sheet1.Columns.Get(17).Label = "整備数"
        Me.spdMain_Sheet1.Columns.Get(17).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(18).Label = "整備単価"
        Me.spdMain_Sheet1.Columns.Get(18).Width = 85.0!
        Me.spdMain_Sheet1.Columns.Get(19).Label = "社内整備１６７"
        Me.spdMain_Sheet1.Columns.Get(19).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(20).Label = "社内整備２"
        Me.spdMain_Sheet1.Columns.Get(20).NoteIndicatorColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.Columns.Get(20).Width = 50.0!
        Me.spdMain_Sheet1.Columns.Get(21).Label = "社内整備３"
        Me.spdMain_Sheet1.Columns.Get(21).Width = 50.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.FrozenColumnCount = 5
        Me.spdMain_Sheet1.FrozenTrailingRowCount = 1
        Me.spdMain_Sheet1.Protect = True
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.Rows.Default.Height = 19.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.Locked = False
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(37, 112)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 19)
        Me.Label15.TabIndex = 97
        Me.Label15.Text = "事業所"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = CType(2, GrapeCity.Win.Editors.CrLfMode)
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = CType(1, GrapeCity.Win.Editors.FlatStyleEx)
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(114, 112)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(126, 19)
        Me.cboJigyou.TabIndex = 11
        '
        'FRM_LU04_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(838, 566)
        Me.Name = "FRM_LU04_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtHanbaiHinNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenbaNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuNoFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuNoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeaseEndYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeaseEndYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHenkYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKensyuHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtKensyuHinCd As Ctl_GcCdBox
    Friend WithEvents lblKensyuHinRm As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents txtHenkYmdTo As Ctl_GcColorDate
    Friend WithEvents txtHenkYmdFr As Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtHanbaiHinNm As Ctl_GcColorText
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtGenbaNm As Ctl_GcColorText
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtKensyuNoFr As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtKensyuNoTo As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtLeaseEndYmdTo As Ctl_GcColorDate
    Friend WithEvents txtLeaseEndYmdFr As Ctl_GcColorDate
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkHanbiFukumu As Ctl_ColorCheck
    Friend WithEvents chkMessonOnly As Ctl_ColorCheck
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radSortHenkYmd As Ctl_ColorRadio
    Friend WithEvents radSortToksk As Ctl_ColorRadio
    Friend WithEvents radSortKensyuNo As Ctl_ColorRadio
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radKakutei_Sumi As Ctl_ColorRadio
    Friend WithEvents radKakutei_Mi As Ctl_ColorRadio
    Friend WithEvents radKakutei_All As Ctl_ColorRadio
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
End Class
