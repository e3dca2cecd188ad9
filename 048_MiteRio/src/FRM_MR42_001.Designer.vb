<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_MR42_001
    Inherits FRM_COM01_001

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
        Dim FlatScrollBarRenderer1 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim NamedStyle1 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styDelBtn")
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim NamedStyle2 As FarPoint.Win.Spread.NamedStyle = New FarPoint.Win.Spread.NamedStyle("styText")
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim FlatScrollBarRenderer2 As FarPoint.Win.Spread.FlatScrollBarRenderer = New FarPoint.Win.Spread.FlatScrollBarRenderer()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.btnAfter = New System.Windows.Forms.Button()
        Me.btnHyoji = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblInpman = New System.Windows.Forms.Label()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.txtUpdTime = New System.Windows.Forms.Label()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.ImeComp = New GrapeCity.Win.Editors.GcIme()
        Me.bgWorkerKousin = New System.ComponentModel.BackgroundWorker()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.bgWorkerHyoji = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHd.SuspendLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.TabIndex = 2
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.Location = New System.Drawing.Point(685, 3)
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
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "仕入先履歴照会"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.spd1)
        Me.pnl1.Controls.Add(Me.pnlHd)
        Me.pnl1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.pnl1.Location = New System.Drawing.Point(17, 55)
        Me.pnl1.Size = New System.Drawing.Size(762, 435)
        Me.pnl1.TabIndex = 0
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0"
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.HorizontalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spd1.HorizontalScrollBar.Name = ""
        FlatScrollBarRenderer1.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer1.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer1.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spd1.HorizontalScrollBar.Renderer = FlatScrollBarRenderer1
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 78)
        Me.spd1.Name = "spd1"
        NamedStyle1.BackColor = System.Drawing.Color.Empty
        NamedStyle1.CellType = CheckBoxCellType1
        NamedStyle1.ForeColor = System.Drawing.Color.Empty
        NamedStyle1.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        NamedStyle1.Locked = False
        NamedStyle1.Renderer = CheckBoxCellType1
        NamedStyle2.BackColor = System.Drawing.Color.Empty
        NamedStyle2.CellType = TextCellType1
        NamedStyle2.ForeColor = System.Drawing.Color.Empty
        NamedStyle2.Locked = True
        NamedStyle2.Renderer = TextCellType1
        NamedStyle2.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1.NamedStyles.AddRange(New FarPoint.Win.Spread.NamedStyle() {NamedStyle1, NamedStyle2})
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(760, 355)
        Me.spd1.TabIndex = 0
        Me.spd1.VerticalScrollBar.Buttons = New FarPoint.Win.Spread.FpScrollBarButtonCollection("BackwardLineButton,ThumbTrack,ForwardLineButton")
        Me.spd1.VerticalScrollBar.Name = ""
        FlatScrollBarRenderer2.ArrowColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(121, Byte), Integer))
        FlatScrollBarRenderer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        FlatScrollBarRenderer2.BorderActiveColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        FlatScrollBarRenderer2.TrackBarBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.spd1.VerticalScrollBar.Renderer = FlatScrollBarRenderer2
        Me.spd1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.Always
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetViewportTopRow(0, 0, 6)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        spd1_Sheet1.ColumnCount = 5
        spd1_Sheet1.RowCount = 62
        spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        spd1_Sheet1.Cells.Get(0, 0).Value = "KAISYA_CD"
        spd1_Sheet1.Cells.Get(0, 1).Value = "会社コード"
        spd1_Sheet1.Cells.Get(1, 0).Value = "SIRSK_CD"
        spd1_Sheet1.Cells.Get(1, 1).Value = "仕入先ｺｰﾄﾞ"
        spd1_Sheet1.Cells.Get(2, 0).Value = "SIRSK_NM1"
        spd1_Sheet1.Cells.Get(2, 1).Value = "仕入先名１"
        spd1_Sheet1.Cells.Get(3, 0).Value = "SIRSK_NM2"
        spd1_Sheet1.Cells.Get(3, 1).Value = "仕入先名２"
        spd1_Sheet1.Cells.Get(4, 0).Value = "KEISYO_NM"
        spd1_Sheet1.Cells.Get(4, 1).Value = "敬称"
        spd1_Sheet1.Cells.Get(5, 0).Value = "SIRSK_RM"
        spd1_Sheet1.Cells.Get(5, 1).Value = "仕入先略名"
        spd1_Sheet1.Cells.Get(6, 0).Value = "POST_NO"
        spd1_Sheet1.Cells.Get(6, 1).Value = "郵便番号"
        spd1_Sheet1.Cells.Get(7, 0).Value = "ADR1"
        spd1_Sheet1.Cells.Get(7, 1).Value = "住所１"
        spd1_Sheet1.Cells.Get(8, 0).Value = "ADR2"
        spd1_Sheet1.Cells.Get(8, 1).Value = "住所２"
        spd1_Sheet1.Cells.Get(9, 0).Value = "TELNO"
        spd1_Sheet1.Cells.Get(9, 1).Value = "電話番号"
        spd1_Sheet1.Cells.Get(10, 0).Value = "FAXNO"
        spd1_Sheet1.Cells.Get(10, 1).Value = "ＦＡＸ番号"
        spd1_Sheet1.Cells.Get(11, 0).Value = "MAIL"
        spd1_Sheet1.Cells.Get(11, 1).Value = "メールアドレス"
        spd1_Sheet1.Cells.Get(12, 0).Value = "URL"
        spd1_Sheet1.Cells.Get(12, 1).Value = "URL"
        spd1_Sheet1.Cells.Get(13, 0).Value = "SIRSK_KM"
        spd1_Sheet1.Cells.Get(13, 1).Value = "仕入先カナ名"
        spd1_Sheet1.Cells.Get(14, 0).Value = "GOTANTOU"
        spd1_Sheet1.Cells.Get(14, 1).Value = "先方担当者"
        spd1_Sheet1.Cells.Get(15, 0).Value = "EIG_TNT_CD"
        spd1_Sheet1.Cells.Get(15, 1).Value = "営業担当コード"
        spd1_Sheet1.Cells.Get(16, 0).Value = "JIGYOU_CD"
        spd1_Sheet1.Cells.Get(16, 1).Value = "事業所コード"
        spd1_Sheet1.Cells.Get(17, 0).Value = "OYA_FL"
        spd1_Sheet1.Cells.Get(17, 1).Value = "支払先親子区分"
        spd1_Sheet1.Cells.Get(18, 0).Value = "SIHSK_CD"
        spd1_Sheet1.Cells.Get(18, 1).Value = "支払先ｺｰﾄﾞ"
        spd1_Sheet1.Cells.Get(19, 0).Value = "SIME_TYPE"
        spd1_Sheet1.Cells.Get(19, 1).Value = "締切形式"
        spd1_Sheet1.Cells.Get(19, 4).Value = "0:月締め　2:都度請求"
        spd1_Sheet1.Cells.Get(20, 0).Value = "KAISYU_CD_TUDO"
        spd1_Sheet1.Cells.Get(20, 1).Value = "決済方法コード都度支払用"
        spd1_Sheet1.Cells.Get(21, 0).Value = "SIME_YMD1"
        spd1_Sheet1.Cells.Get(21, 1).Value = "締日1"
        spd1_Sheet1.Cells.Get(21, 4).Value = "月締めの場合1～27または99（末日）　"
        spd1_Sheet1.Cells.Get(22, 0).Value = "KAISYU_CD1"
        spd1_Sheet1.Cells.Get(22, 1).Value = "決済方法コード１"
        spd1_Sheet1.Cells.Get(23, 0).Value = "GENKAKE_FL"
        spd1_Sheet1.Cells.Get(23, 1).Value = "現掛区分"
        spd1_Sheet1.Cells.Get(23, 4).Value = "1:掛仕入　2:現金仕入"
        spd1_Sheet1.Cells.Get(24, 0).Value = "TESUURYO_FL"
        spd1_Sheet1.Cells.Get(24, 1).Value = "手数料負担区分"
        spd1_Sheet1.Cells.Get(24, 4).Value = "0:当方　1:先方"
        spd1_Sheet1.Cells.Get(25, 0).Value = "TEGATA_SITE"
        spd1_Sheet1.Cells.Get(25, 1).Value = "手形サイト"
        spd1_Sheet1.Cells.Get(26, 0).Value = "SIRSK_SYUBETU"
        spd1_Sheet1.Cells.Get(26, 1).Value = "仕入先種別"
        spd1_Sheet1.Cells.Get(27, 0).Value = "KNG_HSU_FL"
        spd1_Sheet1.Cells.Get(27, 1).Value = "金額端数区分"
        spd1_Sheet1.Cells.Get(28, 0).Value = "TAX_PROC_FL"
        spd1_Sheet1.Cells.Get(28, 1).Value = "税処理区分"
        spd1_Sheet1.Cells.Get(28, 4).Value = "0:支払時外税　1:伝票毎外税　2:伝票毎内税　9:税計算なし"
        spd1_Sheet1.Cells.Get(29, 0).Value = "TAX_HSU_FL"
        spd1_Sheet1.Cells.Get(29, 1).Value = "税端数区分"
        spd1_Sheet1.Cells.Get(30, 0).Value = "KOZA_CD"
        spd1_Sheet1.Cells.Get(30, 1).Value = "口座コード"
        spd1_Sheet1.Cells.Get(31, 0).Value = "YAYOI_HJO"
        spd1_Sheet1.Cells.Get(31, 1).Value = "弥生補助"
        spd1_Sheet1.Cells.Get(32, 0).Value = "BUGYO_TORISK"
        spd1_Sheet1.Cells.Get(32, 1).Value = "奉行取引先"
        spd1_Sheet1.Cells.Get(33, 0).Value = "SOUSAI_TOKSK_CD"
        spd1_Sheet1.Cells.Get(33, 1).Value = "相殺得意先ｺｰﾄﾞ"
        spd1_Sheet1.Cells.Get(34, 0).Value = "TKA_SYURUI"
        spd1_Sheet1.Cells.Get(34, 1).Value = "単価種類"
        spd1_Sheet1.Cells.Get(35, 0).Value = "TKA_KAKE_RATE"
        spd1_Sheet1.Cells.Get(35, 1).Value = "単価掛率"
        spd1_Sheet1.Cells.Get(36, 0).Value = "CHU_PRN_FL"
        spd1_Sheet1.Cells.Get(36, 1).Value = "注文書種類"
        spd1_Sheet1.Cells.Get(36, 4).Value = "0:不要 1:標準"
        spd1_Sheet1.Cells.Get(37, 0).Value = "SIRSK_BNR_CD"
        spd1_Sheet1.Cells.Get(37, 1).Value = "仕入先分類ｺｰﾄﾞ"
        spd1_Sheet1.Cells.Get(38, 0).Value = "SIRSK_KBN1"
        spd1_Sheet1.Cells.Get(38, 1).Value = "仕入先区分１"
        spd1_Sheet1.Cells.Get(39, 0).Value = "SIRSK_KBN2"
        spd1_Sheet1.Cells.Get(39, 1).Value = "仕入先区分２"
        spd1_Sheet1.Cells.Get(40, 0).Value = "SIRSK_KBN3"
        spd1_Sheet1.Cells.Get(40, 1).Value = "仕入先区分３"
        spd1_Sheet1.Cells.Get(41, 0).Value = "SIRSK_KBN4"
        spd1_Sheet1.Cells.Get(41, 1).Value = "仕入先区分４"
        spd1_Sheet1.Cells.Get(42, 0).Value = "SIRSK_KBN5"
        spd1_Sheet1.Cells.Get(42, 1).Value = "仕入先区分５"
        spd1_Sheet1.Cells.Get(43, 0).Value = "BIKOU"
        spd1_Sheet1.Cells.Get(43, 1).Value = "備考"
        spd1_Sheet1.Cells.Get(44, 0).Value = "BIKOU2"
        spd1_Sheet1.Cells.Get(44, 1).Value = "備考2"
        spd1_Sheet1.Cells.Get(45, 0).Value = "BIKOU3"
        spd1_Sheet1.Cells.Get(45, 1).Value = "備考3"
        spd1_Sheet1.Cells.Get(46, 0).Value = "FB_FL"
        spd1_Sheet1.Cells.Get(46, 1).Value = "FB作成区分"
        spd1_Sheet1.Cells.Get(47, 0).Value = "FB_BANK_CD"
        spd1_Sheet1.Cells.Get(47, 1).Value = "FB取引銀行番号"
        spd1_Sheet1.Cells.Get(48, 0).Value = "FB_BANK_NM"
        spd1_Sheet1.Cells.Get(48, 1).Value = "FB銀行名"
        spd1_Sheet1.Cells.Get(49, 0).Value = "FB_BANK_KN"
        spd1_Sheet1.Cells.Get(49, 1).Value = "FB銀行カナ"
        spd1_Sheet1.Cells.Get(50, 0).Value = "FB_SITEN_CD"
        spd1_Sheet1.Cells.Get(50, 1).Value = "FB銀行支店番号"
        spd1_Sheet1.Cells.Get(51, 0).Value = "FB_SITEN_NM"
        spd1_Sheet1.Cells.Get(51, 1).Value = "FB銀行支店名"
        spd1_Sheet1.Cells.Get(52, 0).Value = "FB_SITEN_KN"
        spd1_Sheet1.Cells.Get(52, 1).Value = "FB銀行支店カナ"
        spd1_Sheet1.Cells.Get(53, 0).Value = "FB_KOZA_NO"
        spd1_Sheet1.Cells.Get(53, 1).Value = "FB口座番号"
        spd1_Sheet1.Cells.Get(54, 0).Value = "FB_KOZA_SYU"
        spd1_Sheet1.Cells.Get(54, 1).Value = "FB口座種別"
        spd1_Sheet1.Cells.Get(54, 4).Value = "1:普通  2:当座"
        spd1_Sheet1.Cells.Get(55, 0).Value = "FB_KOZA_KN"
        spd1_Sheet1.Cells.Get(55, 1).Value = "FB口座名義カナ"
        spd1_Sheet1.Cells.Get(56, 0).Value = "FB_TAKO_FL"
        spd1_Sheet1.Cells.Get(56, 1).Value = "自社口座との関係"
        spd1_Sheet1.Cells.Get(56, 4).Value = "0:同行同店、1:同行他店、2:他行"
        spd1_Sheet1.Cells.Get(57, 0).Value = "FB_TESURYO_FL"
        spd1_Sheet1.Cells.Get(57, 1).Value = "FB手数料計算区分"
        spd1_Sheet1.Cells.Get(57, 4).Value = "0:自動、1:固定"
        spd1_Sheet1.Cells.Get(58, 0).Value = "FB_TESURYO"
        spd1_Sheet1.Cells.Get(58, 1).Value = "FB手数料"
        spd1_Sheet1.Cells.Get(59, 0).Value = "FB_FURI_HOU_FL"
        spd1_Sheet1.Cells.Get(59, 1).Value = "FB振込方法"
        spd1_Sheet1.Cells.Get(59, 4).Value = "0:電信、1:文書"
        spd1_Sheet1.Cells.Get(60, 0).Value = "SIYO_KBN"
        spd1_Sheet1.Cells.Get(60, 1).Value = "使用区分"
        spd1_Sheet1.Cells.Get(60, 4).Value = "0:使用しない 1:使用する  2:仕入停止"
        spd1_Sheet1.Cells.Get(61, 0).Value = "SHA_SIM_YMD"
        spd1_Sheet1.Cells.Get(61, 1).Value = "最終支払締切日"
        spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        spd1_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        spd1_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        spd1_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "フィールド名"
        spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名"
        spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "変更前"
        spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "変更後"
        spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "説明"
        spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        spd1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.Columns.Get(0).Label = "フィールド名"
        spd1_Sheet1.Columns.Get(0).Width = 131.0!
        spd1_Sheet1.Columns.Get(1).CellType = TextCellType2
        spd1_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        spd1_Sheet1.Columns.Get(1).Label = "項目名"
        spd1_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        spd1_Sheet1.Columns.Get(1).Width = 182.0!
        spd1_Sheet1.Columns.Get(2).CellType = TextCellType3
        spd1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        spd1_Sheet1.Columns.Get(2).Label = "変更前"
        spd1_Sheet1.Columns.Get(2).Locked = True
        spd1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        spd1_Sheet1.Columns.Get(2).Width = 240.0!
        spd1_Sheet1.Columns.Get(3).CellType = TextCellType4
        spd1_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        spd1_Sheet1.Columns.Get(3).Label = "変更後"
        spd1_Sheet1.Columns.Get(3).Locked = True
        spd1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        spd1_Sheet1.Columns.Get(3).Width = 240.0!
        spd1_Sheet1.Columns.Get(4).CellType = TextCellType5
        spd1_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        spd1_Sheet1.Columns.Get(4).Label = "説明"
        spd1_Sheet1.Columns.Get(4).Locked = True
        spd1_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        spd1_Sheet1.Columns.Get(4).Width = 313.0!
        spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        spd1_Sheet1.DefaultStyle.Locked = False
        spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        spd1_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        spd1_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.DarkGray)
        spd1_Sheet1.Protect = True
        spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.RowHeader.Columns.Get(0).Width = 195.0!
        spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        spd1_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.Rows.Default.Height = 17.0!
        spd1_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        spd1_Sheet1.SelectionForeColor = System.Drawing.Color.White
        spd1_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        spd1_Sheet1.SheetCornerStyle.Locked = False
        spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        spd1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.On
        spd1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Dashed, System.Drawing.Color.DarkGray)
        spd1_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.DarkGray)
        spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.Default
        '
        'pnlHd
        '
        Me.pnlHd.Controls.Add(Me.Label1)
        Me.pnlHd.Controls.Add(Me.txtCd)
        Me.pnlHd.Controls.Add(Me.btnAfter)
        Me.pnlHd.Controls.Add(Me.btnHyoji)
        Me.pnlHd.Controls.Add(Me.btnPrev)
        Me.pnlHd.Controls.Add(Me.Label3)
        Me.pnlHd.Controls.Add(Me.lblInpman)
        Me.pnlHd.Controls.Add(Me.lblCounter)
        Me.pnlHd.Controls.Add(Me.txtUpdTime)
        Me.pnlHd.Controls.Add(Me.lblLogFl)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHd.Location = New System.Drawing.Point(0, 0)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(760, 78)
        Me.pnlHd.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(293, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(441, 26)
        Me.Label1.TabIndex = 55
        Me.Label1.Text = "登録画面で変更した項目は「変更後」が赤文字で表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「変更前」が青文字の項目は登録画面以外から更新された項目です。"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.ForMultiLineControlOnly
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(81, 18)
        Me.txtCd.MaxLength = 14
        Me.txtCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtCd.Name = "txtCd"
        Me.txtCd.orgGenbaCdText = Nothing
        Me.txtCd.orgGetSoukoZaikoNotNeed = True
        Me.txtCd.orgHinBnrCd1Text = Nothing
        Me.txtCd.orgHinBnrCd2Text = Nothing
        Me.txtCd.orgHinBnrCd3Text = Nothing
        Me.txtCd.orgInvalidCdClear = True
        Me.txtCd.orgLabelNm1 = Nothing
        Me.txtCd.orgLabelNm2 = Nothing
        Me.txtCd.orgLabelRm = Nothing
        Me.txtCd.orgNeedHinSyokeihiFl = -1
        Me.txtCd.orgNeedKeyDownSansyo = True
        Me.txtCd.orgNeedTanpinFl = MiteRio.FKDef.genmFindTapinFl.All
        Me.txtCd.orgNeedValidCheck = False
        Me.txtCd.orgNeedZaikoYou = False
        Me.txtCd.orgNotNeedZaikoYou = False
        Me.txtCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoAll
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Sirsk
        Me.txtCd.orgTokskCdText = Nothing
        Me.GcShortcut1.SetShortcuts(Me.txtCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtCd}, New String() {"ShortcutClear"}))
        Me.txtCd.Size = New System.Drawing.Size(120, 19)
        Me.txtCd.TabIndex = 0
        '
        'btnAfter
        '
        Me.btnAfter.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAfter.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAfter.ForeColor = System.Drawing.Color.White
        Me.btnAfter.Location = New System.Drawing.Point(567, 8)
        Me.btnAfter.Name = "btnAfter"
        Me.btnAfter.Size = New System.Drawing.Size(54, 37)
        Me.btnAfter.TabIndex = 53
        Me.btnAfter.Text = ">"
        Me.btnAfter.UseVisualStyleBackColor = False
        '
        'btnHyoji
        '
        Me.btnHyoji.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHyoji.ForeColor = System.Drawing.Color.White
        Me.btnHyoji.Location = New System.Drawing.Point(206, 16)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(68, 23)
        Me.btnHyoji.TabIndex = 53
        Me.btnHyoji.Text = "表示"
        Me.btnHyoji.UseVisualStyleBackColor = False
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnPrev.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrev.ForeColor = System.Drawing.Color.White
        Me.btnPrev.Location = New System.Drawing.Point(296, 8)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(54, 37)
        Me.btnPrev.TabIndex = 53
        Me.btnPrev.Text = "<"
        Me.btnPrev.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(19, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 19)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "コード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInpman
        '
        Me.lblInpman.BackColor = System.Drawing.Color.White
        Me.lblInpman.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInpman.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInpman.ForeColor = System.Drawing.Color.Black
        Me.lblInpman.Location = New System.Drawing.Point(425, 9)
        Me.lblInpman.Name = "lblInpman"
        Me.lblInpman.Size = New System.Drawing.Size(141, 17)
        Me.lblInpman.TabIndex = 51
        Me.lblInpman.Text = "担当者名１"
        Me.lblInpman.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCounter
        '
        Me.lblCounter.BackColor = System.Drawing.Color.White
        Me.lblCounter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCounter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCounter.ForeColor = System.Drawing.Color.Black
        Me.lblCounter.Location = New System.Drawing.Point(501, 27)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(65, 17)
        Me.lblCounter.TabIndex = 51
        Me.lblCounter.Text = "999/999"
        Me.lblCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtUpdTime
        '
        Me.txtUpdTime.BackColor = System.Drawing.Color.White
        Me.txtUpdTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUpdTime.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUpdTime.ForeColor = System.Drawing.Color.Black
        Me.txtUpdTime.Location = New System.Drawing.Point(350, 27)
        Me.txtUpdTime.Name = "txtUpdTime"
        Me.txtUpdTime.Size = New System.Drawing.Size(150, 17)
        Me.txtUpdTime.TabIndex = 51
        Me.txtUpdTime.Text = "9999/99/99 99:99:99"
        Me.txtUpdTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLogFl
        '
        Me.lblLogFl.BackColor = System.Drawing.Color.White
        Me.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLogFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogFl.ForeColor = System.Drawing.Color.Black
        Me.lblLogFl.Location = New System.Drawing.Point(350, 9)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(74, 17)
        Me.lblLogFl.TabIndex = 51
        Me.lblLogFl.Text = "新規"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImeComp
        '
        '
        'bgWorkerKousin
        '
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(680, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'bgWorkerHyoji
        '
        '
        'GcShortcut1
        '
        '
        'FRM_MR42_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "FRM_MR42_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHd.PerformLayout()
        CType(Me.txtCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLogFl As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnAfter As System.Windows.Forms.Button
    Friend WithEvents txtUpdTime As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents lblCounter As System.Windows.Forms.Label
    Friend WithEvents txtCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
