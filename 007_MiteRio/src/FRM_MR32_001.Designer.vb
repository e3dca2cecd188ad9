<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_MR32_001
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
        Me.pnlFoot.Size = New System.Drawing.Size(975, 42)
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
        Me.pnlTitle.Size = New System.Drawing.Size(975, 34)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "得意先履歴照会"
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
        Me.spd1.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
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
        Me.spd1.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spd1.SetViewportTopRow(0, 0, 28)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 5
        Me.spd1_Sheet1.RowCount = 86
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.DarkGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).Value = "KAISYA_CD"
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "会社コード"
        Me.spd1_Sheet1.Cells.Get(1, 0).Value = "TOKSK_CD"
        Me.spd1_Sheet1.Cells.Get(1, 1).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet1.Cells.Get(2, 0).Value = "TOKSK_NM1"
        Me.spd1_Sheet1.Cells.Get(2, 1).Value = "得意先名１"
        Me.spd1_Sheet1.Cells.Get(3, 0).Value = "TOKSK_NM2"
        Me.spd1_Sheet1.Cells.Get(3, 1).Value = "得意先名２"
        Me.spd1_Sheet1.Cells.Get(4, 0).Value = "KEISYO_NM"
        Me.spd1_Sheet1.Cells.Get(4, 1).Value = "敬称"
        Me.spd1_Sheet1.Cells.Get(5, 0).Value = "TOKSK_RM"
        Me.spd1_Sheet1.Cells.Get(5, 1).Value = "得意先略名"
        Me.spd1_Sheet1.Cells.Get(6, 0).Value = "POST_NO"
        Me.spd1_Sheet1.Cells.Get(6, 1).Value = "郵便番号"
        Me.spd1_Sheet1.Cells.Get(7, 0).Value = "ADR1"
        Me.spd1_Sheet1.Cells.Get(7, 1).Value = "住所１"
        Me.spd1_Sheet1.Cells.Get(8, 0).Value = "ADR2"
        Me.spd1_Sheet1.Cells.Get(8, 1).Value = "住所２"
        Me.spd1_Sheet1.Cells.Get(9, 0).Value = "TELNO"
        Me.spd1_Sheet1.Cells.Get(9, 1).Value = "電話番号"
        Me.spd1_Sheet1.Cells.Get(10, 0).Value = "FAXNO"
        Me.spd1_Sheet1.Cells.Get(10, 1).Value = "ＦＡＸ番号"
        Me.spd1_Sheet1.Cells.Get(11, 0).Value = "MAIL"
        Me.spd1_Sheet1.Cells.Get(11, 1).Value = "メールアドレス"
        Me.spd1_Sheet1.Cells.Get(12, 0).Value = "URL"
        Me.spd1_Sheet1.Cells.Get(12, 1).Value = "URL"
        Me.spd1_Sheet1.Cells.Get(13, 0).Value = "TOKSK_KM"
        Me.spd1_Sheet1.Cells.Get(13, 1).Value = "得意先カナ名"
        Me.spd1_Sheet1.Cells.Get(14, 0).Value = "GOTANTOU"
        Me.spd1_Sheet1.Cells.Get(14, 1).Value = "先方担当者"
        Me.spd1_Sheet1.Cells.Get(15, 0).Value = "EIG_TNT_CD"
        Me.spd1_Sheet1.Cells.Get(15, 1).Value = "営業担当コード"
        Me.spd1_Sheet1.Cells.Get(16, 0).Value = "JIGYOU_CD"
        Me.spd1_Sheet1.Cells.Get(16, 1).Value = "事業所コード"
        Me.spd1_Sheet1.Cells.Get(17, 0).Value = "OYA_FL"
        Me.spd1_Sheet1.Cells.Get(17, 1).Value = "請求先親子区分"
        Me.spd1_Sheet1.Cells.Get(18, 0).Value = "SEQSK_CD"
        Me.spd1_Sheet1.Cells.Get(18, 1).Value = "請求先ｺｰﾄﾞ"
        Me.spd1_Sheet1.Cells.Get(19, 0).Value = "NYUKIN_GRP_KBN"
        Me.spd1_Sheet1.Cells.Get(19, 1).Value = "入金グループ"
        Me.spd1_Sheet1.Cells.Get(20, 0).Value = "SIME_TYPE"
        Me.spd1_Sheet1.Cells.Get(20, 1).Value = "締切形式"
        Me.spd1_Sheet1.Cells.Get(20, 4).Value = "月締め＝０、都度＝２"
        Me.spd1_Sheet1.Cells.Get(21, 0).Value = "KAISYU_CD_TUDO"
        Me.spd1_Sheet1.Cells.Get(21, 1).Value = "回収方法コード都度請求用"
        Me.spd1_Sheet1.Cells.Get(22, 0).Value = "SIME_YMD1"
        Me.spd1_Sheet1.Cells.Get(22, 1).Value = "締日1"
        Me.spd1_Sheet1.Cells.Get(23, 0).Value = "KAISYU_CD1"
        Me.spd1_Sheet1.Cells.Get(23, 1).Value = "回収方法コード１"
        Me.spd1_Sheet1.Cells.Get(24, 0).Value = "CHUKET_MD"
        Me.spd1_Sheet1.Cells.Get(24, 1).Value = "中間決算月日"
        Me.spd1_Sheet1.Cells.Get(25, 0).Value = "CHUKET_KAISYU_CD"
        Me.spd1_Sheet1.Cells.Get(25, 1).Value = "中間決算　回収方法コード"
        Me.spd1_Sheet1.Cells.Get(26, 0).Value = "HONKET_MD"
        Me.spd1_Sheet1.Cells.Get(26, 1).Value = "本決算月日"
        Me.spd1_Sheet1.Cells.Get(27, 0).Value = "HONKET_KAISYU_CD"
        Me.spd1_Sheet1.Cells.Get(27, 1).Value = "本決算　回収方法コード"
        Me.spd1_Sheet1.Cells.Get(28, 0).Value = "GENKAKE_FL"
        Me.spd1_Sheet1.Cells.Get(28, 1).Value = "現掛区分"
        Me.spd1_Sheet1.Cells.Get(28, 4).Value = "1=掛　2=現金"
        Me.spd1_Sheet1.Cells.Get(29, 0).Value = "TESUURYO_FL"
        Me.spd1_Sheet1.Cells.Get(29, 1).Value = "手数料負担区分"
        Me.spd1_Sheet1.Cells.Get(29, 4).Value = "0=当方　1=先方"
        Me.spd1_Sheet1.Cells.Get(30, 0).Value = "TEGATA_SITE"
        Me.spd1_Sheet1.Cells.Get(30, 1).Value = "手形サイト"
        Me.spd1_Sheet1.Cells.Get(31, 0).Value = "SEK_PRN_FL"
        Me.spd1_Sheet1.Cells.Get(31, 1).Value = "請求書種類"
        Me.spd1_Sheet1.Cells.Get(31, 4).Value = "0=不要 1=標準"
        Me.spd1_Sheet1.Cells.Get(32, 0).Value = "TOKSK_SYUBETU"
        Me.spd1_Sheet1.Cells.Get(32, 1).Value = "得意先種別"
        Me.spd1_Sheet1.Cells.Get(32, 4).Value = "0=通常得意先　1=自社"
        Me.spd1_Sheet1.Cells.Get(33, 0).Value = "KNG_HSU_FL"
        Me.spd1_Sheet1.Cells.Get(33, 1).Value = "金額端数区分"
        Me.spd1_Sheet1.Cells.Get(33, 4).Value = "0=切捨 1=切上 2=四捨五入"
        Me.spd1_Sheet1.Cells.Get(34, 0).Value = "TAX_PROC_FL"
        Me.spd1_Sheet1.Cells.Get(34, 1).Value = "税処理区分"
        Me.spd1_Sheet1.Cells.Get(34, 4).Value = "0=請求時外税、1=伝票毎外税、9=税計算なし"
        Me.spd1_Sheet1.Cells.Get(35, 0).Value = "TAX_GENBA_BETU"
        Me.spd1_Sheet1.Cells.Get(35, 1).Value = "現場別請求時外税"
        Me.spd1_Sheet1.Cells.Get(35, 4).Value = "0=チェックOFF、1=チェックON"
        Me.spd1_Sheet1.Cells.Get(36, 0).Value = "TAX_HSU_FL"
        Me.spd1_Sheet1.Cells.Get(36, 1).Value = "税端数区分"
        Me.spd1_Sheet1.Cells.Get(36, 4).Value = "0=切捨 1=切上 2=四捨五入"
        Me.spd1_Sheet1.Cells.Get(37, 0).Value = "KOZA_CD"
        Me.spd1_Sheet1.Cells.Get(37, 1).Value = "口座コード"
        Me.spd1_Sheet1.Cells.Get(38, 0).Value = "YAYOI_HJO"
        Me.spd1_Sheet1.Cells.Get(38, 1).Value = "弥生補助"
        Me.spd1_Sheet1.Cells.Get(39, 0).Value = "BUGYO_TORISK"
        Me.spd1_Sheet1.Cells.Get(39, 1).Value = "奉行取引先"
        Me.spd1_Sheet1.Cells.Get(40, 0).Value = "SOUSAI_SIRSK_CD"
        Me.spd1_Sheet1.Cells.Get(40, 1).Value = "相殺仕入先ｺｰﾄﾞ"
        Me.spd1_Sheet1.Cells.Get(41, 0).Value = "YSN_T_DAY"
        Me.spd1_Sheet1.Cells.Get(41, 1).Value = "与信限度通常枠終了日"
        Me.spd1_Sheet1.Cells.Get(42, 0).Value = "YSN_T_GAK"
        Me.spd1_Sheet1.Cells.Get(42, 1).Value = "与信限度額通常枠"
        Me.spd1_Sheet1.Cells.Get(43, 0).Value = "YSN_R_DAY"
        Me.spd1_Sheet1.Cells.Get(43, 1).Value = "与信限度臨時枠終了日"
        Me.spd1_Sheet1.Cells.Get(44, 0).Value = "YSN_R_GAK"
        Me.spd1_Sheet1.Cells.Get(44, 1).Value = "与信限度額臨時枠"
        Me.spd1_Sheet1.Cells.Get(45, 0).Value = "HOSYO_SEIQ_FL"
        Me.spd1_Sheet1.Cells.Get(45, 1).Value = "保証請求区分"
        Me.spd1_Sheet1.Cells.Get(45, 4).Value = "0=出庫時 1=入庫時"
        Me.spd1_Sheet1.Cells.Get(46, 0).Value = "HOSYO_NISSU"
        Me.spd1_Sheet1.Cells.Get(46, 1).Value = "保証日数"
        Me.spd1_Sheet1.Cells.Get(47, 0).Value = "TKA_SYURUI"
        Me.spd1_Sheet1.Cells.Get(47, 1).Value = "販売単価種類"
        Me.spd1_Sheet1.Cells.Get(48, 0).Value = "TKA_KAKE_RATE"
        Me.spd1_Sheet1.Cells.Get(48, 1).Value = "販売単価掛率"
        Me.spd1_Sheet1.Cells.Get(49, 0).Value = "TKA_SYURUI_RENT"
        Me.spd1_Sheet1.Cells.Get(49, 1).Value = "ﾚﾝﾀﾙ単価種類"
        Me.spd1_Sheet1.Cells.Get(50, 0).Value = "TKA_KAKE_RATE_RENT"
        Me.spd1_Sheet1.Cells.Get(50, 1).Value = "ﾚﾝﾀﾙ単価掛率"
        Me.spd1_Sheet1.Cells.Get(51, 0).Value = "TKA_SYURUI_KIHON"
        Me.spd1_Sheet1.Cells.Get(51, 1).Value = "基本料単価種類"
        Me.spd1_Sheet1.Cells.Get(52, 0).Value = "TKA_KAKE_RATE_KIHON"
        Me.spd1_Sheet1.Cells.Get(52, 1).Value = "基本料単価掛率"
        Me.spd1_Sheet1.Cells.Get(53, 0).Value = "NHN_PRN_FL"
        Me.spd1_Sheet1.Cells.Get(53, 1).Value = "納品書種類"
        Me.spd1_Sheet1.Cells.Get(53, 4).Value = "0=不要 1=標準"
        Me.spd1_Sheet1.Cells.Get(54, 0).Value = "NHNSEQ_PRN_FL"
        Me.spd1_Sheet1.Cells.Get(54, 1).Value = "納品請求書種類"
        Me.spd1_Sheet1.Cells.Get(54, 4).Value = "0=不要 1=標準"
        Me.spd1_Sheet1.Cells.Get(55, 0).Value = "HIKITORI_PRN_FL"
        Me.spd1_Sheet1.Cells.Get(55, 1).Value = "引取書種類"
        Me.spd1_Sheet1.Cells.Get(55, 4).Value = "0=不要 1=標準"
        Me.spd1_Sheet1.Cells.Get(56, 0).Value = "KENSYU_PRN_FL"
        Me.spd1_Sheet1.Cells.Get(56, 1).Value = "検収報告書種類"
        Me.spd1_Sheet1.Cells.Get(56, 4).Value = "0=不要 1=標準"
        Me.spd1_Sheet1.Cells.Get(57, 0).Value = "TOKSK_BNR_CD"
        Me.spd1_Sheet1.Cells.Get(57, 1).Value = "得意先分類ｺｰﾄﾞ"
        Me.spd1_Sheet1.Cells.Get(58, 0).Value = "TOKSK_KBN1"
        Me.spd1_Sheet1.Cells.Get(58, 1).Value = "得意先区分１"
        Me.spd1_Sheet1.Cells.Get(59, 0).Value = "TOKSK_KBN2"
        Me.spd1_Sheet1.Cells.Get(59, 1).Value = "得意先区分２"
        Me.spd1_Sheet1.Cells.Get(60, 0).Value = "TOKSK_KBN3"
        Me.spd1_Sheet1.Cells.Get(60, 1).Value = "得意先区分３"
        Me.spd1_Sheet1.Cells.Get(61, 0).Value = "TOKSK_KBN4"
        Me.spd1_Sheet1.Cells.Get(61, 1).Value = "得意先区分４"
        Me.spd1_Sheet1.Cells.Get(62, 0).Value = "TOKSK_KBN5"
        Me.spd1_Sheet1.Cells.Get(62, 1).Value = "得意先区分５"
        Me.spd1_Sheet1.Cells.Get(63, 0).Value = "BIKOU"
        Me.spd1_Sheet1.Cells.Get(63, 1).Value = "備考"
        Me.spd1_Sheet1.Cells.Get(64, 0).Value = "BIKOU2"
        Me.spd1_Sheet1.Cells.Get(64, 1).Value = "備考2"
        Me.spd1_Sheet1.Cells.Get(65, 0).Value = "BIKOU3"
        Me.spd1_Sheet1.Cells.Get(65, 1).Value = "備考3"
        Me.spd1_Sheet1.Cells.Get(66, 0).Value = "IRAININ_NM"
        Me.spd1_Sheet1.Cells.Get(66, 1).Value = "振込依頼人名"
        Me.spd1_Sheet1.Cells.Get(67, 0).Value = "JIDO_HIKI_YOUHI"
        Me.spd1_Sheet1.Cells.Get(67, 1).Value = "FB振替依頼要否"
        Me.spd1_Sheet1.Cells.Get(67, 4).Value = "0=不要、1=必要" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.spd1_Sheet1.Cells.Get(68, 0).Value = "JIDO_HIKI_KOZA_FL"
        Me.spd1_Sheet1.Cells.Get(68, 1).Value = "引落口座指定"
        Me.spd1_Sheet1.Cells.Get(68, 4).Value = "0=取引口座を使用、1=得意先で設定"
        Me.spd1_Sheet1.Cells.Get(69, 0).Value = "JIDO_BANK_CD"
        Me.spd1_Sheet1.Cells.Get(69, 1).Value = "引落銀行コード"
        Me.spd1_Sheet1.Cells.Get(70, 0).Value = "JIDO_BANK_NM"
        Me.spd1_Sheet1.Cells.Get(70, 1).Value = "引落銀行名"
        Me.spd1_Sheet1.Cells.Get(71, 0).Value = "JIDO_SITEN_CD"
        Me.spd1_Sheet1.Cells.Get(71, 1).Value = "引落支店コード"
        Me.spd1_Sheet1.Cells.Get(72, 0).Value = "JIDO_SITEN_NM"
        Me.spd1_Sheet1.Cells.Get(72, 1).Value = "引落支店名"
        Me.spd1_Sheet1.Cells.Get(73, 0).Value = "JIDO_KOZA_SYU"
        Me.spd1_Sheet1.Cells.Get(73, 1).Value = "引落口座種別"
        Me.spd1_Sheet1.Cells.Get(73, 4).Value = "1=普通、2=当座"
        Me.spd1_Sheet1.Cells.Get(74, 0).Value = "JIDO_KOZA_NO"
        Me.spd1_Sheet1.Cells.Get(74, 1).Value = "引落口座番号"
        Me.spd1_Sheet1.Cells.Get(75, 0).Value = "JIDO_MEIGI"
        Me.spd1_Sheet1.Cells.Get(75, 1).Value = "引落口座名義"
        Me.spd1_Sheet1.Cells.Get(76, 0).Value = "SIYO_KBN"
        Me.spd1_Sheet1.Cells.Get(76, 1).Value = "使用区分"
        Me.spd1_Sheet1.Cells.Get(76, 4).Value = "0:使用しない  1:使用する  2:売上停止"
        Me.spd1_Sheet1.Cells.Get(77, 0).Value = "KEIZOKU_YMD"
        Me.spd1_Sheet1.Cells.Get(77, 1).Value = "最終継続処理日"
        Me.spd1_Sheet1.Cells.Get(78, 0).Value = "KEIZOKU_TIME"
        Me.spd1_Sheet1.Cells.Get(78, 1).Value = "最終継続実行日時"
        Me.spd1_Sheet1.Cells.Get(79, 0).Value = "SEIQ_SIM_YMD"
        Me.spd1_Sheet1.Cells.Get(79, 1).Value = "最終請求締切日"
        Me.spd1_Sheet1.Cells.Get(80, 0).Value = "SIME_TIME"
        Me.spd1_Sheet1.Cells.Get(80, 1).Value = "最終締切実行日時"
        Me.spd1_Sheet1.Cells.Get(81, 0).Value = "SEIQ_KAKUTEI_YMD"
        Me.spd1_Sheet1.Cells.Get(81, 1).Value = "最終請求確定日"
        Me.spd1_Sheet1.Cells.Get(82, 0).Value = "KAKUTEI_TIME"
        Me.spd1_Sheet1.Cells.Get(82, 1).Value = "最終請求確定日時"
        Me.spd1_Sheet1.Cells.Get(83, 0).Value = "SEIQ_FL"
        Me.spd1_Sheet1.Cells.Get(83, 1).Value = "請求書発行済ﾌﾗｸﾞ"
        Me.spd1_Sheet1.Cells.Get(84, 0).Value = "KEIZOKU_GO_HENKO_FL"
        Me.spd1_Sheet1.Cells.Get(84, 1).Value = "継続後更新ﾌﾗｸﾞ"
        Me.spd1_Sheet1.Cells.Get(85, 0).Value = "SIME_GO_HENKO_FL"
        Me.spd1_Sheet1.Cells.Get(85, 1).Value = "締切後更新ﾌﾗｸﾞ"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "フィールド名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "項目名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "変更前"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "変更後"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "説明"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.Columns.Get(0).Label = "フィールド名"
        Me.spd1_Sheet1.Columns.Get(0).Width = 131.0!
        Me.spd1_Sheet1.Columns.Get(1).CellType = TextCellType2
        Me.spd1_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Sheet1.Columns.Get(1).Label = "項目名"
        Me.spd1_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(1).Width = 182.0!
        Me.spd1_Sheet1.Columns.Get(2).CellType = TextCellType3
        Me.spd1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Sheet1.Columns.Get(2).Label = "変更前"
        Me.spd1_Sheet1.Columns.Get(2).Locked = True
        Me.spd1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(2).Width = 240.0!
        Me.spd1_Sheet1.Columns.Get(3).CellType = TextCellType4
        Me.spd1_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Sheet1.Columns.Get(3).Label = "変更後"
        Me.spd1_Sheet1.Columns.Get(3).Locked = True
        Me.spd1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(3).Width = 240.0!
        Me.spd1_Sheet1.Columns.Get(4).CellType = TextCellType5
        Me.spd1_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(4).Label = "説明"
        Me.spd1_Sheet1.Columns.Get(4).Locked = True
        Me.spd1_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(4).Width = 313.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 195.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.Rows.Default.Height = 17.0!
        Me.spd1_Sheet1.Rows.Get(31).Height = 19.0!
        Me.spd1_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Solid, System.Drawing.Color.DarkGray)
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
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
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "登録画面で変更した項目は「変更後」が赤文字で表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「変更前」が青文" &
    "字の項目は登録画面以外から更新された項目です。"
        '
        'txtCd
        '
        Me.txtCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.[Default]
        Me.txtCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Standard
        Me.txtCd.Format = "Aa9#"
        Me.txtCd.HighlightText = True
        Me.txtCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCd.Location = New System.Drawing.Point(80, 17)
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
        Me.txtCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtCd.orgTokskCdText = Nothing
        Me.GcShortcut1.SetShortcuts(Me.txtCd, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtCd}, New String() {"ShortcutClear"}))
        Me.txtCd.Size = New System.Drawing.Size(125, 19)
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
        Me.btnHyoji.Location = New System.Drawing.Point(211, 15)
        Me.btnHyoji.Name = "btnHyoji"
        Me.btnHyoji.Size = New System.Drawing.Size(68, 23)
        Me.btnHyoji.TabIndex = 2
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
        Me.Label3.Location = New System.Drawing.Point(7, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 19)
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
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(863, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 9
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'GcShortcut1
        '
        '
        'FRM_MR32_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(975, 566)
        Me.Name = "FRM_MR32_001"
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
    Friend WithEvents lblLogFl As Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlHd As Panel
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnAfter As Button
    Friend WithEvents txtUpdTime As Label
    Friend WithEvents lblInpman As Label
    Friend WithEvents btnHyoji As Button
    Friend WithEvents lblCounter As Label
    Friend WithEvents txtCd As Ctl_GcCdBox
    Friend WithEvents Label1 As Label
End Class
