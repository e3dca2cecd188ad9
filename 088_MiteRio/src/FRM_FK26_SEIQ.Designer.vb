<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK26_SEIQ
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
        Dim dynamicCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType8 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType9 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType10 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType11 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType12 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType13 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType14 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType15 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType16 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType17 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType18 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType19 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim dynamicCellType20 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType21 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType22 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType23 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType24 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim dynamicCellType25 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK26_SEIQ))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.lblSimeDate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSeqskCd = New System.Windows.Forms.Label()
        Me.lblSeqskNm1 = New System.Windows.Forms.Label()
        Me.lblSeqskNm2 = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.lblHakkoKbn = New System.Windows.Forms.Label()
        Me.lblJigyoRm = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblKonkaiZan = New System.Windows.Forms.Label()
        Me.lblKonkaiUri_Komi = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblKonkaiZei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblKonkaiUri_Nuki = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblKurikosi = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblKonkaiNyu = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblZenkai = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.lblTokskSeiqSimYmd = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(912, 5)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(110, 27)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "閉じる(Esc)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'lblSimeYmd
        '
        Me.lblSimeYmd.AutoSize = True
        Me.lblSimeYmd.Location = New System.Drawing.Point(117, 14)
        Me.lblSimeYmd.Name = "lblSimeYmd"
        Me.lblSimeYmd.Size = New System.Drawing.Size(77, 13)
        Me.lblSimeYmd.TabIndex = 5
        Me.lblSimeYmd.Text = "9999/99/99"
        '
        'lblSimeDate
        '
        Me.lblSimeDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeDate.ForeColor = System.Drawing.Color.Black
        Me.lblSimeDate.Location = New System.Drawing.Point(18, 11)
        Me.lblSimeDate.Name = "lblSimeDate"
        Me.lblSimeDate.Size = New System.Drawing.Size(93, 19)
        Me.lblSimeDate.TabIndex = 42
        Me.lblSimeDate.Text = "締切日"
        Me.lblSimeDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(18, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "請求先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeqskCd
        '
        Me.lblSeqskCd.AutoSize = True
        Me.lblSeqskCd.Location = New System.Drawing.Point(117, 36)
        Me.lblSeqskCd.Name = "lblSeqskCd"
        Me.lblSeqskCd.Size = New System.Drawing.Size(105, 13)
        Me.lblSeqskCd.TabIndex = 5
        Me.lblSeqskCd.Text = "KKKKKKKKKQKKKK"
        '
        'lblSeqskNm1
        '
        Me.lblSeqskNm1.AutoSize = True
        Me.lblSeqskNm1.Location = New System.Drawing.Point(228, 36)
        Me.lblSeqskNm1.Name = "lblSeqskNm1"
        Me.lblSeqskNm1.Size = New System.Drawing.Size(77, 13)
        Me.lblSeqskNm1.TabIndex = 5
        Me.lblSeqskNm1.Text = "請求先名１"
        '
        'lblSeqskNm2
        '
        Me.lblSeqskNm2.AutoSize = True
        Me.lblSeqskNm2.Location = New System.Drawing.Point(228, 50)
        Me.lblSeqskNm2.Name = "lblSeqskNm2"
        Me.lblSeqskNm2.Size = New System.Drawing.Size(77, 13)
        Me.lblSeqskNm2.TabIndex = 5
        Me.lblSeqskNm2.Text = "請求先名２"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblSimeDate)
        Me.pnl1.Controls.Add(Me.lblHakkoKbn)
        Me.pnl1.Controls.Add(Me.lblJigyoRm)
        Me.pnl1.Controls.Add(Me.Label12)
        Me.pnl1.Controls.Add(Me.lblKonkaiZan)
        Me.pnl1.Controls.Add(Me.lblKonkaiUri_Komi)
        Me.pnl1.Controls.Add(Me.Label13)
        Me.pnl1.Controls.Add(Me.lblKonkaiZei)
        Me.pnl1.Controls.Add(Me.Label1)
        Me.pnl1.Controls.Add(Me.Label11)
        Me.pnl1.Controls.Add(Me.lblKonkaiUri_Nuki)
        Me.pnl1.Controls.Add(Me.Label10)
        Me.pnl1.Controls.Add(Me.lblKurikosi)
        Me.pnl1.Controls.Add(Me.Label9)
        Me.pnl1.Controls.Add(Me.lblKonkaiNyu)
        Me.pnl1.Controls.Add(Me.Label8)
        Me.pnl1.Controls.Add(Me.lblZenkai)
        Me.pnl1.Controls.Add(Me.Label7)
        Me.pnl1.Controls.Add(Me.Label6)
        Me.pnl1.Controls.Add(Me.Label4)
        Me.pnl1.Controls.Add(Me.Label2)
        Me.pnl1.Controls.Add(Me.lblSimeYmd)
        Me.pnl1.Controls.Add(Me.lblSeqskCd)
        Me.pnl1.Controls.Add(Me.lblTokskRm)
        Me.pnl1.Controls.Add(Me.lblTokskSeiqSimYmd)
        Me.pnl1.Controls.Add(Me.lblSeqskNm1)
        Me.pnl1.Controls.Add(Me.lblSeqskNm2)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl1.Location = New System.Drawing.Point(0, 0)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(1030, 129)
        Me.pnl1.TabIndex = 43
        '
        'lblHakkoKbn
        '
        Me.lblHakkoKbn.BackColor = System.Drawing.Color.White
        Me.lblHakkoKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHakkoKbn.ForeColor = System.Drawing.Color.Black
        Me.lblHakkoKbn.Location = New System.Drawing.Point(683, 88)
        Me.lblHakkoKbn.Name = "lblHakkoKbn"
        Me.lblHakkoKbn.Size = New System.Drawing.Size(66, 19)
        Me.lblHakkoKbn.TabIndex = 42
        Me.lblHakkoKbn.Text = "発行区分"
        Me.lblHakkoKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyoRm
        '
        Me.lblJigyoRm.BackColor = System.Drawing.Color.White
        Me.lblJigyoRm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJigyoRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyoRm.Location = New System.Drawing.Point(749, 88)
        Me.lblJigyoRm.Name = "lblJigyoRm"
        Me.lblJigyoRm.Size = New System.Drawing.Size(93, 19)
        Me.lblJigyoRm.TabIndex = 42
        Me.lblJigyoRm.Text = "事業所略名"
        Me.lblJigyoRm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(683, 69)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 19)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "発行区分"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiZan
        '
        Me.lblKonkaiZan.BackColor = System.Drawing.Color.White
        Me.lblKonkaiZan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiZan.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiZan.Location = New System.Drawing.Point(582, 88)
        Me.lblKonkaiZan.Name = "lblKonkaiZan"
        Me.lblKonkaiZan.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiZan.TabIndex = 42
        Me.lblKonkaiZan.Text = "今回請求額"
        Me.lblKonkaiZan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKonkaiUri_Komi
        '
        Me.lblKonkaiUri_Komi.BackColor = System.Drawing.Color.White
        Me.lblKonkaiUri_Komi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiUri_Komi.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiUri_Komi.Location = New System.Drawing.Point(483, 88)
        Me.lblKonkaiUri_Komi.Name = "lblKonkaiUri_Komi"
        Me.lblKonkaiUri_Komi.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiUri_Komi.TabIndex = 42
        Me.lblKonkaiUri_Komi.Text = "今回請求額"
        Me.lblKonkaiUri_Komi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(749, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 19)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "事業所略名"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiZei
        '
        Me.lblKonkaiZei.BackColor = System.Drawing.Color.White
        Me.lblKonkaiZei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiZei.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiZei.Location = New System.Drawing.Point(390, 88)
        Me.lblKonkaiZei.Name = "lblKonkaiZei"
        Me.lblKonkaiZei.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiZei.TabIndex = 42
        Me.lblKonkaiZei.Text = "消費税額"
        Me.lblKonkaiZei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(582, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 19)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "今回請求額"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(483, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 19)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "今回売上額"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiUri_Nuki
        '
        Me.lblKonkaiUri_Nuki.BackColor = System.Drawing.Color.White
        Me.lblKonkaiUri_Nuki.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiUri_Nuki.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiUri_Nuki.Location = New System.Drawing.Point(297, 88)
        Me.lblKonkaiUri_Nuki.Name = "lblKonkaiUri_Nuki"
        Me.lblKonkaiUri_Nuki.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiUri_Nuki.TabIndex = 42
        Me.lblKonkaiUri_Nuki.Text = "売上額(税抜)"
        Me.lblKonkaiUri_Nuki.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(390, 69)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 19)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "消費税額"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKurikosi
        '
        Me.lblKurikosi.BackColor = System.Drawing.Color.White
        Me.lblKurikosi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKurikosi.ForeColor = System.Drawing.Color.Black
        Me.lblKurikosi.Location = New System.Drawing.Point(204, 88)
        Me.lblKurikosi.Name = "lblKurikosi"
        Me.lblKurikosi.Size = New System.Drawing.Size(93, 19)
        Me.lblKurikosi.TabIndex = 42
        Me.lblKurikosi.Text = "繰越金額"
        Me.lblKurikosi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(297, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 19)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "売上額(税抜)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKonkaiNyu
        '
        Me.lblKonkaiNyu.BackColor = System.Drawing.Color.White
        Me.lblKonkaiNyu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKonkaiNyu.ForeColor = System.Drawing.Color.Black
        Me.lblKonkaiNyu.Location = New System.Drawing.Point(111, 88)
        Me.lblKonkaiNyu.Name = "lblKonkaiNyu"
        Me.lblKonkaiNyu.Size = New System.Drawing.Size(93, 19)
        Me.lblKonkaiNyu.TabIndex = 42
        Me.lblKonkaiNyu.Text = "今回入金額"
        Me.lblKonkaiNyu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(204, 69)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 19)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "繰越金額"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZenkai
        '
        Me.lblZenkai.BackColor = System.Drawing.Color.White
        Me.lblZenkai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZenkai.ForeColor = System.Drawing.Color.Black
        Me.lblZenkai.Location = New System.Drawing.Point(18, 88)
        Me.lblZenkai.Name = "lblZenkai"
        Me.lblZenkai.Size = New System.Drawing.Size(93, 19)
        Me.lblZenkai.TabIndex = 42
        Me.lblZenkai.Text = "前回請求額"
        Me.lblZenkai.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(111, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 19)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "今回入金額"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(18, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 19)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "前回請求額"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(228, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 19)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "得意先略名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(327, 14)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokskRm.TabIndex = 5
        Me.lblTokskRm.Text = "得意先略名"
        '
        'lblTokskSeiqSimYmd
        '
        Me.lblTokskSeiqSimYmd.AutoSize = True
        Me.lblTokskSeiqSimYmd.Location = New System.Drawing.Point(661, 107)
        Me.lblTokskSeiqSimYmd.Name = "lblTokskSeiqSimYmd"
        Me.lblTokskSeiqSimYmd.Size = New System.Drawing.Size(119, 13)
        Me.lblTokskSeiqSimYmd.TabIndex = 5
        Me.lblTokskSeiqSimYmd.Text = "(99月99日締切分)"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnOk)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 362)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1030, 39)
        Me.Panel1.TabIndex = 43
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.spd1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 129)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1030, 233)
        Me.Panel2.TabIndex = 43
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0"
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(1030, 233)
        Me.spd1.TabIndex = 3
        Me.spd1.SetViewportLeftColumn(0, 0, 5)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 25
        Me.spd1_Sheet1.RowCount = 2
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＫＫＫＫＫQＫＫＫＫＫＫＫＫＫQ"
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = "ＫＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 11).Value = "99/99～99/99"
        Me.spd1_Sheet1.Cells.Get(0, 12).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 13).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 14).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 15).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 16).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 17).Value = New Decimal(New Integer() {-727379969, 232, 0, 0})
        Me.spd1_Sheet1.Cells.Get(0, 18).Value = "ＫＫＫＫＫＫＫＫＫQＫＫＫＫＫＫＫＫＫQ"
        Me.spd1_Sheet1.Cells.Get(0, 19).Value = "ＫＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 20).Value = "ＫＫ"
        Me.spd1_Sheet1.Cells.Get(0, 21).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 21).Value = 99
        Me.spd1_Sheet1.Cells.Get(0, 22).Value = 999999999
        Me.spd1_Sheet1.Cells.Get(0, 23).Value = 999999999
        Me.spd1_Sheet1.Cells.Get(0, 24).Value = 999999999
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "伝票分類"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "DataNo"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "売上区分（非表示）"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "日付"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "継続" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/返却"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "前月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "繰越数"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "当月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "出荷数"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "当月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "返却数"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "次月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "繰越数"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "種別"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "請求期間"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "請求日数"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 15).Value = "売上金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "基本料"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 17).Value = "基本料金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 18).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "備考"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 19).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "伝区"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 20).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "課税"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "税率"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 22).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 22).Value = "受注No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 23).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 23).Value = "売上伝票番号"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 24).Value = "検収伝票番号"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 33.0!
        Me.spd1_Sheet1.Columns.Get(3).CellType = dynamicCellType5
        Me.spd1_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Sheet1.Columns.Get(3).Label = "日付"
        Me.spd1_Sheet1.Columns.Get(3).Locked = True
        Me.spd1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(3).Width = 79.0!
        Me.spd1_Sheet1.Columns.Get(4).CellType = dynamicCellType6
        Me.spd1_Sheet1.Columns.Get(4).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(4).Locked = True
        Me.spd1_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(4).Width = 284.0!
        Me.spd1_Sheet1.Columns.Get(5).CellType = dynamicCellType7
        Me.spd1_Sheet1.Columns.Get(5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(5).Label = "継続" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/返却"
        Me.spd1_Sheet1.Columns.Get(5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(5).Width = 44.0!
        dynamicCellType8.DecimalPlaces = 0
        dynamicCellType8.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType8.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType8.Separator = ","
        dynamicCellType8.ShowCurrencySymbol = False
        dynamicCellType8.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(6).CellType = dynamicCellType8
        Me.spd1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(6).Label = "前月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "繰越数"
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Width = 50.0!
        dynamicCellType9.DecimalPlaces = 0
        dynamicCellType9.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType9.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType9.Separator = ","
        dynamicCellType9.ShowCurrencySymbol = False
        dynamicCellType9.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(7).CellType = dynamicCellType9
        Me.spd1_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(7).Label = "当月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "出荷数"
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Width = 50.0!
        dynamicCellType10.DecimalPlaces = 0
        dynamicCellType10.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType10.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType10.Separator = ","
        dynamicCellType10.ShowCurrencySymbol = False
        dynamicCellType10.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(8).CellType = dynamicCellType10
        Me.spd1_Sheet1.Columns.Get(8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(8).Label = "当月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "返却数"
        Me.spd1_Sheet1.Columns.Get(8).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(8).Width = 50.0!
        dynamicCellType11.DecimalPlaces = 0
        dynamicCellType11.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType11.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType11.Separator = ","
        dynamicCellType11.ShowCurrencySymbol = False
        dynamicCellType11.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(9).CellType = dynamicCellType11
        Me.spd1_Sheet1.Columns.Get(9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(9).Label = "次月" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "繰越数"
        Me.spd1_Sheet1.Columns.Get(9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(9).Width = 50.0!
        Me.spd1_Sheet1.Columns.Get(10).CellType = dynamicCellType12
        Me.spd1_Sheet1.Columns.Get(10).Label = "種別"
        Me.spd1_Sheet1.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(10).Width = 63.0!
        Me.spd1_Sheet1.Columns.Get(11).CellType = dynamicCellType13
        Me.spd1_Sheet1.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(11).Label = "請求期間"
        Me.spd1_Sheet1.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(11).Width = 94.0!
        Me.spd1_Sheet1.Columns.Get(12).CellType = dynamicCellType14
        Me.spd1_Sheet1.Columns.Get(12).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(12).Label = "請求日数"
        Me.spd1_Sheet1.Columns.Get(12).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(12).Width = 64.0!
        dynamicCellType15.DecimalPlaces = 0
        dynamicCellType15.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType15.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType15.Separator = ","
        dynamicCellType15.ShowCurrencySymbol = False
        dynamicCellType15.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(13).CellType = dynamicCellType15
        Me.spd1_Sheet1.Columns.Get(13).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(13).Label = "数量"
        Me.spd1_Sheet1.Columns.Get(13).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(13).Width = 42.0!
        dynamicCellType16.DecimalPlaces = 0
        dynamicCellType16.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType16.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType16.Separator = ","
        dynamicCellType16.ShowCurrencySymbol = False
        dynamicCellType16.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(14).CellType = dynamicCellType16
        Me.spd1_Sheet1.Columns.Get(14).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(14).Label = "単価"
        Me.spd1_Sheet1.Columns.Get(14).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(14).Width = 79.0!
        dynamicCellType17.DecimalPlaces = 0
        dynamicCellType17.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType17.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType17.Separator = ","
        dynamicCellType17.ShowCurrencySymbol = False
        dynamicCellType17.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(15).CellType = dynamicCellType17
        Me.spd1_Sheet1.Columns.Get(15).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(15).Label = "売上金額"
        Me.spd1_Sheet1.Columns.Get(15).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(15).Width = 90.0!
        dynamicCellType18.DecimalPlaces = 0
        dynamicCellType18.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType18.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType18.Separator = ","
        dynamicCellType18.ShowCurrencySymbol = False
        dynamicCellType18.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(16).CellType = dynamicCellType18
        Me.spd1_Sheet1.Columns.Get(16).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(16).Label = "基本料"
        Me.spd1_Sheet1.Columns.Get(16).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(16).Width = 79.0!
        dynamicCellType19.DecimalPlaces = 0
        dynamicCellType19.MaximumValue = New Decimal(New Integer() {276447231, 23283, 0, 131072})
        dynamicCellType19.MinimumValue = New Decimal(New Integer() {276447231, 23283, 0, -2147352576})
        dynamicCellType19.Separator = ","
        dynamicCellType19.ShowCurrencySymbol = False
        dynamicCellType19.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(17).CellType = dynamicCellType19
        Me.spd1_Sheet1.Columns.Get(17).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(17).Label = "基本料金額"
        Me.spd1_Sheet1.Columns.Get(17).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(17).Width = 90.0!
        Me.spd1_Sheet1.Columns.Get(18).CellType = dynamicCellType20
        Me.spd1_Sheet1.Columns.Get(18).Label = "備考"
        Me.spd1_Sheet1.Columns.Get(18).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(18).Width = 145.0!
        Me.spd1_Sheet1.Columns.Get(19).CellType = dynamicCellType21
        Me.spd1_Sheet1.Columns.Get(19).Label = "伝区"
        Me.spd1_Sheet1.Columns.Get(19).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(19).Width = 50.0!
        Me.spd1_Sheet1.Columns.Get(20).CellType = dynamicCellType22
        Me.spd1_Sheet1.Columns.Get(20).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(20).Label = "課税"
        Me.spd1_Sheet1.Columns.Get(20).Locked = True
        Me.spd1_Sheet1.Columns.Get(20).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(20).Width = 39.0!
        Me.spd1_Sheet1.Columns.Get(21).Label = "税率"
        Me.spd1_Sheet1.Columns.Get(21).Width = 34.0!
        Me.spd1_Sheet1.Columns.Get(22).CellType = dynamicCellType23
        Me.spd1_Sheet1.Columns.Get(22).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(22).Label = "受注No"
        Me.spd1_Sheet1.Columns.Get(22).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(22).Width = 70.0!
        Me.spd1_Sheet1.Columns.Get(23).CellType = dynamicCellType24
        Me.spd1_Sheet1.Columns.Get(23).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(23).Label = "売上伝票番号"
        Me.spd1_Sheet1.Columns.Get(23).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(23).Width = 70.0!
        Me.spd1_Sheet1.Columns.Get(24).CellType = dynamicCellType25
        Me.spd1_Sheet1.Columns.Get(24).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(24).Label = "検収伝票番号"
        Me.spd1_Sheet1.Columns.Get(24).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(24).Width = 70.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Visible = False
        Me.spd1_Sheet1.Rows.Default.Height = 18.0!
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'FRM_FK26_SEIQ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CancelButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(1030, 401)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnl1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FRM_FK26_SEIQ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "請求明細"
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblSimeYmd As System.Windows.Forms.Label
    Friend WithEvents lblSimeDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskCd As System.Windows.Forms.Label
    Friend WithEvents lblSeqskNm1 As System.Windows.Forms.Label
    Friend WithEvents lblSeqskNm2 As System.Windows.Forms.Label
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents lblJigyoRm As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiUri_Komi As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiZei As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiUri_Nuki As System.Windows.Forms.Label
    Friend WithEvents lblKurikosi As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiNyu As System.Windows.Forms.Label
    Friend WithEvents lblZenkai As System.Windows.Forms.Label
    Friend WithEvents lblTokskSeiqSimYmd As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents lblKonkaiZan As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
