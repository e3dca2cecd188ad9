Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents 処理会社CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stsBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents stlblTanmatu As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents menuItemKaisya As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlHead As System.Windows.Forms.Panel
    Friend WithEvents pnlUri1 As System.Windows.Forms.Panel
    Friend WithEvents btnD06 As System.Windows.Forms.Button
    Friend WithEvents pnlSir As System.Windows.Forms.Panel
    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    Friend WithEvents tabMenu As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents pnlSystem As System.Windows.Forms.Panel
    Friend WithEvents その他SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemTanmatu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents pnlGyomu As System.Windows.Forms.Panel
    Friend WithEvents menuItemAutoUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCloudMsg As System.Windows.Forms.Label
    Friend WithEvents Button174 As System.Windows.Forms.Button
    Friend WithEvents menuItemInsKaisya As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemDelKaisya As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel48 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel47 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel46 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel41 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel40 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel30 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel24 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel49 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel20 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel51 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel50 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel14 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel17 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel52 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel21 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        menuMain = New MenuStrip
        ToolStripMenuItem_FAQ = New ToolStripMenuItem : ToolStripMenuItem_GyomuManual = New ToolStripMenuItem : ToolStripMenuItem_LornefenSupport = New ToolStripMenuItem : ToolStripMenuItem_OP_WebReport = New ToolStripMenuItem : ToolStripMenuItem_SousaManual = New ToolStripMenuItem : ToolStrip_DL11 = New ToolStripMenuItem
        ToolStrip_F92 = New ToolStripMenuItem : ToolStrip_F93 = New ToolStripMenuItem : ToolStrip_LG01 = New ToolStripMenuItem : ToolStrip_LG02 = New ToolStripMenuItem : ToolStrip_LG03 = New ToolStripMenuItem : ToolStrip_LG04 = New ToolStripMenuItem
        ToolStrip_LG05 = New ToolStripMenuItem : ToolStrip_LG06 = New ToolStripMenuItem : ToolStrip_LG07 = New ToolStripMenuItem : ToolStrip_LG08 = New ToolStripMenuItem : ToolStrip_LG61 = New ToolStripMenuItem : ToolStrip_LG05_2 = New ToolStripMenuItem
        ToolStrip_LS01 = New ToolStripMenuItem : ToolStrip_LS03 = New ToolStripMenuItem : ToolStrip_LS04 = New ToolStripMenuItem : ToolStrip_LS21 = New ToolStripMenuItem : ToolStrip_LS30 = New ToolStripMenuItem : ToolStrip_LS31 = New ToolStripMenuItem
        ToolStrip_LU01 = New ToolStripMenuItem : ToolStrip_LU02 = New ToolStripMenuItem : ToolStrip_LU03 = New ToolStripMenuItem : ToolStrip_LU04 = New ToolStripMenuItem : ToolStrip_LU05 = New ToolStripMenuItem : ToolStrip_LU06 = New ToolStripMenuItem
        ToolStrip_LU11 = New ToolStripMenuItem : ToolStrip_LU14 = New ToolStripMenuItem : ToolStrip_LU19 = New ToolStripMenuItem : ToolStrip_LU20 = New ToolStripMenuItem : ToolStrip_LU21 = New ToolStripMenuItem : ToolStrip_LU22 = New ToolStripMenuItem
        ToolStrip_LU30 = New ToolStripMenuItem : ToolStrip_LU31 = New ToolStripMenuItem : ToolStrip_LU41 = New ToolStripMenuItem : ToolStrip_LU42 = New ToolStripMenuItem : ToolStrip_LU52 = New ToolStripMenuItem : ToolStrip_LU53 = New ToolStripMenuItem
        ToolStrip_LU61 = New ToolStripMenuItem : ToolStrip_LZ01 = New ToolStripMenuItem : ToolStrip_LZ03 = New ToolStripMenuItem : ToolStrip_LZ04 = New ToolStripMenuItem : ToolStrip_LZ11 = New ToolStripMenuItem : ToolStrip_LZ12 = New ToolStripMenuItem
        ToolStrip_LZ13 = New ToolStripMenuItem : ToolStrip_LZ15 = New ToolStripMenuItem : ToolStrip_LZ16 = New ToolStripMenuItem : ToolStrip_LZ31 = New ToolStripMenuItem : menuItemAutoUpdate = New ToolStripMenuItem : menuItemDelDenData = New ToolStripMenuItem
        menuItemDelKaisya = New ToolStripMenuItem : menuItemInsKaisya = New ToolStripMenuItem : menuItemKaisya = New ToolStripMenuItem : menuItemLicense = New ToolStripMenuItem : menuItemOpelog = New ToolStripMenuItem : menuItemTanmatu = New ToolStripMenuItem
        その他SToolStripMenuItem = New ToolStripMenuItem : オプションToolStripMenuItem = New ToolStripMenuItem : マニュアルToolStripMenuItem = New ToolStripMenuItem : 仕入管理帳票ToolStripMenuItem = New ToolStripMenuItem : 処理会社CToolStripMenuItem = New ToolStripMenuItem : 在庫管理帳票ToolStripMenuItem = New ToolStripMenuItem
        帳票ToolStripMenuItem = New ToolStripMenuItem : 引取管理帳票ToolStripMenuItem = New ToolStripMenuItem : 請求管理帳票ToolStripMenuItem = New ToolStripMenuItem : 貸出管理帳票ToolStripMenuItem = New ToolStripMenuItem
        ToolStripSeparator1 = New ToolStripSeparator : ToolStripSeparator2 = New ToolStripSeparator : ToolStripSeparator3 = New ToolStripSeparator : ToolStripSeparator4 = New ToolStripSeparator : ToolStripSeparator5 = New ToolStripSeparator : ToolStripSeparator6 = New ToolStripSeparator
        ToolStripSeparator7 = New ToolStripSeparator : ToolStripSeparator8 = New ToolStripSeparator : ToolStripSeparator9 = New ToolStripSeparator : ToolStripSeparator10 = New ToolStripSeparator : ToolStripSeparator11 = New ToolStripSeparator : ToolStripSeparator12 = New ToolStripSeparator
        ToolStripSeparator13 = New ToolStripSeparator
        stsBottom = New StatusStrip
        stlblTanmatu = New ToolStripStatusLabel
        Panel1 = New Panel : Panel5 = New Panel : Panel6 = New Panel : Panel7 = New Panel : Panel9 = New Panel : Panel10 = New Panel
        pnlDoc = New Panel : pnlGyomu = New Panel : pnlHead = New Panel : pnlInfo = New Panel : pnlInfoMain = New Panel : pnlMaster = New Panel
        pnlMenu = New Panel : pnlSir = New Panel : pnlSystem = New Panel : pnlUri1 = New Panel : pnlfoot = New Panel
        pnlflowMenu = New FlowLayoutPanel
        TabTyouhyou = New TabControl : tabMenu = New TabControl
        TabPage1 = New TabPage : TabPage2 = New TabPage : TabPage3 = New TabPage : TabPage4 = New TabPage : TabPage5 = New TabPage : TabPage6 = New TabPage
        TabPage7 = New TabPage : TabPage8 = New TabPage : TabPage9 = New TabPage : TabPageTyohyoHik = New TabPage : TabPageTyohyoNone = New TabPage : TabPageTyohyoRen = New TabPage
        TabPageTyohyoSeq = New TabPage : TabPageTyohyoSir = New TabPage : TabPageTyohyoZai = New TabPage
        Label1 = New Label : Label2 = New Label : Label3 = New Label : lblCloudMsg = New Label : lblSelfUserID = New Label
        Button1 = New Button : Button2 = New Button : Button3 = New Button : Button4 = New Button : Button5 = New Button : Button7 = New Button
        Button9 = New Button : Button10 = New Button : Button11 = New Button : Button12 = New Button : Button13 = New Button : Button14 = New Button
        Button15 = New Button : Button20 = New Button : Button22 = New Button : Button23 = New Button : Button24 = New Button : Button25 = New Button
        Button26 = New Button : Button27 = New Button : Button28 = New Button : Button29 = New Button : Button31 = New Button : Button32 = New Button
        Button33 = New Button : Button34 = New Button : Button35 = New Button : Button36 = New Button : Button37 = New Button : Button38 = New Button
        Button39 = New Button : Button40 = New Button : Button42 = New Button : Button43 = New Button : Button44 = New Button : Button45 = New Button
        Button46 = New Button : Button47 = New Button : Button48 = New Button : Button49 = New Button : Button50 = New Button : Button51 = New Button
        Button52 = New Button : Button53 = New Button : Button54 = New Button : Button55 = New Button : Button56 = New Button : Button57 = New Button
        Button58 = New Button : Button59 = New Button : Button60 = New Button : Button61 = New Button : Button62 = New Button : Button63 = New Button
        Button64 = New Button : Button65 = New Button : Button66 = New Button : Button67 = New Button : Button68 = New Button : Button69 = New Button
        Button70 = New Button : Button71 = New Button : Button72 = New Button : Button73 = New Button : Button74 = New Button : Button75 = New Button
        Button76 = New Button : Button77 = New Button : Button78 = New Button : Button79 = New Button : Button80 = New Button : Button81 = New Button
        Button83 = New Button : Button84 = New Button : Button86 = New Button : Button87 = New Button : Button88 = New Button : Button89 = New Button
        Button90 = New Button : Button91 = New Button : Button174 = New Button : btnD06 = New Button : btnEnd = New Button : btnHikDoc = New Button
        btnMenuHik = New Button : btnMenuKai = New Button : btnMenuMst = New Button : btnMenuRen = New Button : btnMenuRireki = New Button : btnMenuSeq = New Button
        btnMenuSir = New Button : btnMenuSys = New Button : btnMenuZai = New Button : btnRenDoc = New Button : btnSeqDoc = New Button : btnSirDoc = New Button
        btnZaiDoc = New Button
        LinkLabel1 = New LinkLabel : LinkLabel2 = New LinkLabel : LinkLabel3 = New LinkLabel : LinkLabel4 = New LinkLabel : LinkLabel5 = New LinkLabel : LinkLabel6 = New LinkLabel
        LinkLabel7 = New LinkLabel : LinkLabel8 = New LinkLabel : LinkLabel9 = New LinkLabel : LinkLabel10 = New LinkLabel : LinkLabel11 = New LinkLabel : LinkLabel12 = New LinkLabel
        LinkLabel13 = New LinkLabel : LinkLabel14 = New LinkLabel : LinkLabel15 = New LinkLabel : LinkLabel16 = New LinkLabel : LinkLabel17 = New LinkLabel : LinkLabel18 = New LinkLabel
        LinkLabel19 = New LinkLabel : LinkLabel20 = New LinkLabel : LinkLabel21 = New LinkLabel : LinkLabel22 = New LinkLabel : LinkLabel23 = New LinkLabel : LinkLabel24 = New LinkLabel
        LinkLabel25 = New LinkLabel : LinkLabel26 = New LinkLabel : LinkLabel27 = New LinkLabel : LinkLabel28 = New LinkLabel : LinkLabel29 = New LinkLabel : LinkLabel30 = New LinkLabel
        LinkLabel31 = New LinkLabel : LinkLabel32 = New LinkLabel : LinkLabel33 = New LinkLabel : LinkLabel34 = New LinkLabel : LinkLabel35 = New LinkLabel : LinkLabel36 = New LinkLabel
        LinkLabel37 = New LinkLabel : LinkLabel38 = New LinkLabel : LinkLabel39 = New LinkLabel : LinkLabel40 = New LinkLabel : LinkLabel41 = New LinkLabel : LinkLabel42 = New LinkLabel
        LinkLabel43 = New LinkLabel : LinkLabel45 = New LinkLabel : LinkLabel46 = New LinkLabel : LinkLabel47 = New LinkLabel : LinkLabel48 = New LinkLabel : LinkLabel49 = New LinkLabel
        LinkLabel50 = New LinkLabel : LinkLabel51 = New LinkLabel : LinkLabel52 = New LinkLabel : LinkLabel55 = New LinkLabel : LinkLabel56 = New LinkLabel
        Ani_ProgressRev1 = New Ani_ProgressRev
        bgWorker = New System.ComponentModel.BackgroundWorker
        Me.SuspendLayout()
        Dim nm As New Dictionary(Of String, String)
        For Each s As String In ("D01=見積入力,D06=受注入力,D11=売上入力,D17=自動車貸渡入力,DL01=見積書,DL10=納品書,DL11=納品請求書,D53=検収入力,D57=整備・売上入力," &
                "DL13=引取書,DL15=検収報告書,D16=入金消込,LU10=請求締切処理,DL18=請求書,F02=開始在庫登録,DL21=注文書・見積依頼書,LS10=支払締切処理,F21=仕訳設定,C81=仕訳作成," &
                "M21=補助分類登録,M29=担当者登録,M32=得意先登録,M33=現場登録,M35=現場別遊休期間登録,M42=仕入先登録,M50=倉庫登録,M52=商品登録,M57=単品登録,M62=商品種別登録,M71=整備単価登録," &
                "DR01=見積参照,DR06=受注更新履歴照会,DR11=売上更新履歴照会,DR21=発注更新履歴照会,DR31=仕入更新履歴照会,DR41=入出庫履歴,DR55=整備完了更新履歴照会,DR57=整備売上更新履歴照会," &
                "MR32=得意先履歴照会,MR42=仕入先履歴照会,MR52=商品履歴照会,C15=運用設定,C22=伝票インポート,C30=データ削除,F01=マスタインポート,F16=伝票一括削除,F70=コード変更,F71=会社決算処理," &
                "LU43=売上実績表,LU62=予定金額確認表,LU71=現場別粗利表,LU03=見積明細表,LU06=受注明細表,LG01=商品予定表,LG07=商品予定一覧表,LG03=貸出機材確認表,LG04=仕入先別貸出一覧表," &
                "LG02=出荷予定表,LG05=貸出一覧表,LG06=貸渡実績報告書,LU04=検収一覧表,LG08=現場別入出庫履歴,LZ15=商品履歴,LZ16=稼働率回収率表,LU01=売上明細表,LU05=整備売上確認表," &
                "LU02=入金明細表,LU11=請求一覧表,LU20=回収予定表,LU19=担当者別回収予定表,LU30=売掛残高一覧表,LU31=得意先元帳,LU53=売上内訳表,LU22=残高確認書,LU42=合計集計表," &
                "LZ11=帳簿在庫一覧表,LZ13=営業在庫一覧表,LZ12=商品台帳,LZ31=棚卸リスト,LZ03=整備一覧表,LZ04=整備台帳,LS03=仕入明細表,LS30=買掛残高一覧表,LS31=仕入先元帳").Split(","c)
            nm.Add(s.Split("="c)(0), s.Split("="c)(1))
        Next
        Dim keys() As String = {"Ren", "Hik", "Seq", "Zai", "Sir", "Kai", "Mst", "Rireki", "Sys"}
        Dim caps() As String = {"貸出", "引取", "請求", "在庫", "仕入", "会計", "マスタ", "履歴", "システム"}
        Dim btnIds() As String = {"D06 D01 D01S D11 D17 DL01 DL10", "D53 D55 D57 DL13 DL15", "D71 D16 D36 D72 D73 LU10 DL18 LU43 LU62 LU71", "D41 F02",
                                  "D21 D31 D81 DL21 LS10", "F21 C81", "M21 M29 M32 M33 M34 M35 M36 M42 M50 M52 M54 M55 M56 M57 M62 M71",
                                  "DR01 DR06 DR11 DR21 DR31 DR41 DR55 DR57 DR81 MR32 MR42 MR52", "C15 C22 C30 F01 F15 F16 F51 F52 F70 F71"}
        Dim lnkIds() As String = {"LU03 LU06 DL11 LG01 LG07 LG03 LG04 LG02 LG05 LG06 LG61", "LU04 LG08 LZ15 LZ16",
                                  "LU01 LU05 LU02 LU11 LU14 LU20 LU21 LU19 LU30 LU31 LU53 LU52 LU22 LU41 LU42 LU61", "LZ01 LZ11 LZ13 LZ12 LZ31 LZ03 LZ04",
                                  "LS01 LS03 LS04 LS21 LS30 LS31 LS11 LS20 LS33 LS34"}
        Dim pgs() As TabPage = {TabPage1, TabPage2, TabPage3, TabPage4, TabPage5, TabPage6, TabPage7, TabPage8, TabPage9}
        Dim pnls() As Panel = {pnlGyomu, Panel5, pnlUri1, Panel6, pnlSir, Panel7, pnlMaster, Panel9, pnlSystem}
        Dim mbtns() As Button = {btnMenuRen, btnMenuHik, btnMenuSeq, btnMenuZai, btnMenuSir, btnMenuKai, btnMenuMst, btnMenuRireki, btnMenuSys}
        Dim docs() As Button = {btnRenDoc, btnHikDoc, btnSeqDoc, btnZaiDoc, btnSirDoc}
        Dim tpgs() As TabPage = {TabPageTyohyoRen, TabPageTyohyoHik, TabPageTyohyoSeq, TabPageTyohyoZai, TabPageTyohyoSir}
        Dim btns() As Button = {btnD06, Button1, Button2, Button3, Button4, Button5, Button7, Button9, Button10, Button11, Button12, Button13, Button14, Button15,
            Button20, Button22, Button23, Button24, Button25, Button26, Button27, Button28, Button29, Button31, Button32, Button33, Button34, Button35, Button36,
            Button37, Button38, Button39, Button40, Button42, Button43, Button44, Button45, Button46, Button47, Button48, Button49, Button50, Button51, Button52,
            Button53, Button54, Button55, Button56, Button57, Button58, Button59, Button60, Button61, Button62, Button63, Button64, Button65, Button66, Button67,
            Button68, Button69, Button70, Button71, Button72, Button73, Button74, Button75, Button76, Button77, Button78, Button79, Button80, Button81, Button83,
            Button84, Button86, Button87, Button88, Button89, Button90, Button91, Button174}
        Dim lnks() As LinkLabel = {LinkLabel1, LinkLabel2, LinkLabel3, LinkLabel4, LinkLabel5, LinkLabel6, LinkLabel7, LinkLabel8, LinkLabel9, LinkLabel10,
            LinkLabel11, LinkLabel12, LinkLabel13, LinkLabel14, LinkLabel15, LinkLabel16, LinkLabel17, LinkLabel18, LinkLabel19, LinkLabel20, LinkLabel21,
            LinkLabel22, LinkLabel23, LinkLabel24, LinkLabel25, LinkLabel26, LinkLabel27, LinkLabel28, LinkLabel29, LinkLabel30, LinkLabel31, LinkLabel32,
            LinkLabel33, LinkLabel34, LinkLabel35, LinkLabel36, LinkLabel37, LinkLabel38, LinkLabel39, LinkLabel40, LinkLabel41, LinkLabel42, LinkLabel43,
            LinkLabel45, LinkLabel46, LinkLabel47, LinkLabel48, LinkLabel49, LinkLabel50, LinkLabel51, LinkLabel52, LinkLabel55, LinkLabel56}
        Dim nb As Integer = 0, nl As Integer = 0
        For p As Integer = 0 To pgs.Length - 1
            pgs(p).Text = caps(p) : pgs(p).Tag = keys(p) : tabMenu.TabPages.Add(pgs(p))
            pnls(p).Dock = DockStyle.Fill : pgs(p).Controls.Add(pnls(p))
            mbtns(p).Name = "btnMenu" & keys(p) : mbtns(p).Text = caps(p) : mbtns(p).Tag = keys(p) : mbtns(p).Size = New Size(100, 36)
            mbtns(p).FlatStyle = FlatStyle.Flat : mbtns(p).BackColor = Color.SteelBlue : mbtns(p).ForeColor = Color.White : pnlflowMenu.Controls.Add(mbtns(p))
            Dim ids() As String = btnIds(p).Split(" "c)
            For i As Integer = 0 To ids.Length - 1
                btns(nb).Tag = ids(i) : btns(nb).Text = If(nm.ContainsKey(ids(i)), nm(ids(i)), ids(i))
                btns(nb).Bounds = New Rectangle(10 + (i Mod 3) * 170, 10 + (i \ 3) * 40, 160, 34) : pnls(p).Controls.Add(btns(nb)) : nb += 1
            Next
            If p < tpgs.Length Then
                docs(p).Text = "管理帳票　》" : docs(p).Bounds = New Rectangle(350, 260, 160, 30) : pnls(p).Controls.Add(docs(p))
                tpgs(p).Text = caps(p) : tpgs(p).Tag = keys(p) : TabTyouhyou.TabPages.Add(tpgs(p))
                ids = lnkIds(p).Split(" "c)
                For i As Integer = 0 To ids.Length - 1
                    lnks(nl).Tag = ids(i) : lnks(nl).Text = If(nm.ContainsKey(ids(i)), nm(ids(i)), ids(i)) : lnks(nl).LinkColor = Color.MidnightBlue
                    lnks(nl).AutoSize = True : lnks(nl).Location = New Point(10, 10 + i * 24) : tpgs(p).Controls.Add(lnks(nl)) : nl += 1
                Next
            End If
        Next
        TabPageTyohyoNone.Text = "－" : TabTyouhyou.TabPages.Add(TabPageTyohyoNone)
        Dim tsItems() As ToolStripMenuItem = {ToolStrip_LU03, ToolStrip_LU06, ToolStrip_DL11, ToolStrip_LG01, ToolStrip_LG07, ToolStrip_LG03, ToolStrip_LG04, ToolStrip_LG02,
            ToolStrip_LG05, ToolStrip_LG06, ToolStrip_LG61, ToolStrip_LG05_2, ToolStrip_LU04, ToolStrip_LG08, ToolStrip_LZ15, ToolStrip_LZ16, ToolStrip_LU01, ToolStrip_LU05,
            ToolStrip_LU02, ToolStrip_LU11, ToolStrip_LU14, ToolStrip_LU20, ToolStrip_LU21, ToolStrip_LU19, ToolStrip_LU30, ToolStrip_LU31, ToolStrip_LU53, ToolStrip_LU52,
            ToolStrip_LU22, ToolStrip_LU41, ToolStrip_LU42, ToolStrip_LU61, ToolStrip_LZ01, ToolStrip_LZ11, ToolStrip_LZ13, ToolStrip_LZ12, ToolStrip_LZ31, ToolStrip_LZ03,
            ToolStrip_LZ04, ToolStrip_LS01, ToolStrip_LS03, ToolStrip_LS04, ToolStrip_LS21, ToolStrip_LS30, ToolStrip_LS31, ToolStrip_F92, ToolStrip_F93}
        Dim tsIds() As String = ("LU03 LU06 DL11 LG01 LG07 LG03 LG04 LG02 LG05 LG06 LG61 LG05 LU04 LG08 LZ15 LZ16 LU01 LU05 LU02 LU11 LU14 LU20 LU21 LU19 LU30 " &
                                 "LU31 LU53 LU52 LU22 LU41 LU42 LU61 LZ01 LZ11 LZ13 LZ12 LZ31 LZ03 LZ04 LS01 LS03 LS04 LS21 LS30 LS31 F92 F93").Split(" "c)
        For i As Integer = 0 To tsItems.Length - 1
            tsItems(i).Tag = tsIds(i) : tsItems(i).Text = If(nm.ContainsKey(tsIds(i)), nm(tsIds(i)), tsIds(i))
        Next
        menuMain.Items.AddRange(New ToolStripItem() {処理会社CToolStripMenuItem, 帳票ToolStripMenuItem, その他SToolStripMenuItem, マニュアルToolStripMenuItem, オプションToolStripMenuItem})
        処理会社CToolStripMenuItem.Text = "処理会社(&C)" : 帳票ToolStripMenuItem.Text = "帳票(&R)" : その他SToolStripMenuItem.Text = "その他(&S)"
        マニュアルToolStripMenuItem.Text = "マニュアル(&M)" : オプションToolStripMenuItem.Text = "オプション(&O)"
        帳票ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {貸出管理帳票ToolStripMenuItem, 引取管理帳票ToolStripMenuItem, 請求管理帳票ToolStripMenuItem, 在庫管理帳票ToolStripMenuItem, 仕入管理帳票ToolStripMenuItem})
        貸出管理帳票ToolStripMenuItem.Text = "貸出管理帳票" : 引取管理帳票ToolStripMenuItem.Text = "引取管理帳票" : 請求管理帳票ToolStripMenuItem.Text = "請求管理帳票"
        在庫管理帳票ToolStripMenuItem.Text = "在庫管理帳票" : 仕入管理帳票ToolStripMenuItem.Text = "仕入管理帳票"
        貸出管理帳票ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStrip_LU03, ToolStrip_LU06, ToolStripSeparator2, ToolStrip_DL11, ToolStripSeparator1, ToolStrip_LG01, ToolStrip_LG07,
            ToolStrip_LG03, ToolStrip_LG04, ToolStrip_LG02, ToolStrip_LG05, ToolStripSeparator3, ToolStrip_LG06, ToolStrip_LG61})
        引取管理帳票ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStrip_LG05_2, ToolStrip_LU04, ToolStripSeparator4, ToolStrip_LG08, ToolStrip_LZ15, ToolStrip_LZ16})
        請求管理帳票ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStrip_LU01, ToolStrip_LU05, ToolStrip_LU02, ToolStrip_LU11, ToolStrip_LU14, ToolStripSeparator8,
            ToolStrip_LU20, ToolStrip_LU21, ToolStrip_LU19, ToolStrip_LU30, ToolStrip_LU31, ToolStrip_LU53, ToolStrip_LU52, ToolStripSeparator9, ToolStrip_LU22, ToolStrip_LU41, ToolStrip_LU42, ToolStrip_LU61})
        在庫管理帳票ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStrip_LZ01, ToolStripSeparator5, ToolStrip_LZ11, ToolStrip_LZ13, ToolStrip_LZ12, ToolStripSeparator6,
            ToolStrip_LZ31, ToolStripSeparator7, ToolStrip_LZ03, ToolStrip_LZ04})
        仕入管理帳票ToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStrip_LS01, ToolStrip_LS03, ToolStrip_LS04, ToolStripSeparator12, ToolStrip_LS21, ToolStrip_LS30, ToolStrip_LS31})
        その他SToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {menuItemKaisya, menuItemInsKaisya, menuItemDelKaisya, menuItemDelDenData, ToolStripSeparator10,
            menuItemTanmatu, menuItemOpelog, menuItemAutoUpdate, ToolStripSeparator11, menuItemLicense, ToolStripMenuItem_LornefenSupport})
        menuItemKaisya.Text = "処理会社の切替(&K)" : menuItemInsKaisya.Text = "会社データ作成" : menuItemDelKaisya.Text = "会社データ削除" : menuItemDelDenData.Text = "テストデータ削除"
        menuItemTanmatu.Text = "端末稼働状況表示(&T)" : menuItemOpelog.Text = "操作ログ" : menuItemAutoUpdate.Text = "自動更新設定(&J)"
        menuItemLicense.Text = "ライセンス追加・延長" : ToolStripMenuItem_LornefenSupport.Text = "リモート保守ソフト"
        マニュアルToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ToolStripMenuItem_GyomuManual, ToolStripMenuItem_SousaManual, ToolStripSeparator13, ToolStripMenuItem_FAQ})
        ToolStripMenuItem_GyomuManual.Text = "業務マニュアル" : ToolStripMenuItem_SousaManual.Text = "操作マニュアル" : ToolStripMenuItem_FAQ.Text = "FAQ"
        オプションToolStripMenuItem.DropDownItems.Add(ToolStripMenuItem_OP_WebReport) : ToolStripMenuItem_OP_WebReport.Text = "WebReport"
        ToolStripMenuItem_OP_WebReport.DropDownItems.AddRange(New ToolStripItem() {ToolStrip_F92, ToolStrip_F93})
        stsBottom.Items.Add(stlblTanmatu)
        Label2.Dock = DockStyle.Fill : Label2.Text = "メインメニュー" : Label2.Font = New Font(Me.Font.FontFamily, 14.0!, FontStyle.Bold)
        Label2.TextAlign = ContentAlignment.MiddleLeft : Label2.BackColor = Color.Indigo : Label2.ForeColor = Color.White
        Ani_ProgressRev1.Bounds = New Rectangle(520, 12, 100, 15) : Ani_ProgressRev1.Visible = False
        lblCloudMsg.Text = "デモ用データベースに接続しています" : lblCloudMsg.AutoSize = True : lblCloudMsg.Location = New Point(250, 4)
        lblSelfUserID.AutoSize = True : lblSelfUserID.Location = New Point(250, 20)
        For Each c As Control In New Control() {Ani_ProgressRev1, lblCloudMsg, lblSelfUserID} : c.BackColor = Color.Transparent : c.ForeColor = Color.White : Next
        pnlHead.Dock = DockStyle.Top : pnlHead.Height = 36 : pnlHead.Controls.AddRange(New Control() {Ani_ProgressRev1, lblCloudMsg, lblSelfUserID, Label2})
        btnEnd.Text = "終了" : btnEnd.Bounds = New Rectangle(530, 6, 100, 28)
        pnlfoot.Dock = DockStyle.Bottom : pnlfoot.Height = 40 : pnlfoot.Controls.Add(btnEnd)
        Label1.Dock = DockStyle.Top : Label1.Text = "業務メニュー" : Label1.TextAlign = ContentAlignment.MiddleCenter
        pnlflowMenu.Dock = DockStyle.Fill : pnlflowMenu.FlowDirection = FlowDirection.TopDown
        pnlMenu.Dock = DockStyle.Left : pnlMenu.Width = 110 : pnlMenu.Controls.AddRange(New Control() {pnlflowMenu, Label1})
        tabMenu.Dock = DockStyle.Fill
        Panel1.Dock = DockStyle.Left : Panel1.Width = 640 : Panel1.Controls.AddRange(New Control() {tabMenu, pnlMenu, pnlfoot, pnlHead})
        TabTyouhyou.Dock = DockStyle.Fill : Panel10.Dock = DockStyle.Fill : Panel10.Controls.Add(TabTyouhyou)
        pnlDoc.Dock = DockStyle.Left : pnlDoc.Width = 220 : pnlDoc.Visible = False : pnlDoc.Controls.Add(Panel10)
        Label3.Dock = DockStyle.Top : Label3.Text = "お知らせ" : Label3.TextAlign = ContentAlignment.MiddleCenter
        pnlInfoMain.Dock = DockStyle.Fill : pnlInfoMain.Width = 205 : pnlInfoMain.AutoScroll = True
        pnlInfo.Dock = DockStyle.Left : pnlInfo.Width = 205 : pnlInfo.Visible = False : pnlInfo.Controls.AddRange(New Control() {pnlInfoMain, Label3})
        Me.ClientSize = New Size(640, 560)
        Me.Controls.AddRange(New Control() {pnlInfo, pnlDoc, Panel1, stsBottom, menuMain})
        Me.MainMenuStrip = menuMain
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Name = "frmSysMenu"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
