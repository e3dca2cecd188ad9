' Prepares the product-master grid spdMaster for this form and sets which of its cells can be
' edited. SetSpdDefine runs once to set selection and navigation behaviour, register the named
' cell styles, and lay out 130 columns with labels, widths and visibility. It then stores key
' column positions in form fields and sorts the columns into a shown list and a hidden list.
' SetSpdCellLock is called for a block of rows and decides cell editability from the permission
' flags and from whether the block's first row already has a registration timestamp. It relies on
' the column count that SetSpdDefine sets. Both methods return 0 on success and -255 on any
' failure.
Option Strict On
Option Explicit On

Imports MiteRio.FK01
Imports MiteRio.MDL_M52_Main

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

#Region " 定数宣言 "

#End Region

#Region " 変数宣言 "

#End Region

#Region " SpreadSheet設定  "
    '===================================================================================================
    '   機能： スプレッドの初期表示設定を行う
    '   引数： なし
    '   戻値： 0       ： 正常
    '          0以外   ： 異常
    '===================================================================================================
    Private Function SetSpdDefine() As Integer

        'CONST 
        Dim PL_ERR_MSG As String = ""                   'ｴﾗｰメッセージ

        ' Starts as the failure code, so any Exit Try or exception leaves -255; only the final
        ' step of the Try block sets 0.
        SetSpdDefine = -255

        ' Each style helper that returns nonzero triggers Exit Try, which skips all later setup.
        ' The Finally block shows whatever text PL_ERR_MSG then holds, whether it came from a
        ' helper or from the Catch block. An empty message means no dialog is shown.
        Try
            '■スプレッド機能設定
            'ｼｰﾄﾀﾌﾞのタブ表示ポリシー
            Me.spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            'フォーカスインジケータ設定
            SetFocusIndicator(Me.spdMaster)
            'UP/DOWNｷｰによるボタン移動を許可
            ChangeInputmap(Me.spdMaster)
            'セルブロック選択しない
            Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            'セル参照形式設定 
            Me.spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            ' Together with SelectionBlockOptions.None above, this limits the user to selecting
            ' exactly one cell at a time.
            Dim PL_sheetSelect As FarPoint.Win.Spread.Model.ISheetSelectionModel = Me.spdMaster.ActiveSheet.Models.Selection
            PL_sheetSelect.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            PL_sheetSelect.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            'シートモード設定 
            Me.spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            '■スプレッドのスタイル設定
            If AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, PL_ERR_MSG, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' The left-aligned and right-aligned text styles differ only in horizontal alignment;
            ' every other argument is the same.
            If AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, PL_ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_RIGHT, PL_ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            ' The multiline style is registered with the same arguments as the plain left-aligned
            ' text style. It becomes distinct only through the changes made to it right after
            ' registration.
            If AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_MULTILINE, PL_ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            ' The style registered just above is retrieved by name and changed in place, so cells
            ' using it get top alignment and line breaks. The DirectCast assumes the style's
            ' CellType is a TextCellType; any other type throws, and the Catch block handles it.
            Dim PL_Style As FarPoint.Win.Spread.NamedStyle = Me.spdMaster.NamedStyles.Find(C_STYLENAME_TEXT_MULTILINE)
            PL_Style.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
            'セル内改行設定
            DirectCast(PL_Style.CellType, FarPoint.Win.Spread.CellType.TextCellType).Multiline = True
            ' Date cells use the LongDate display format and are centred both ways.
            If AddNamedStyle_DateTime(Me.spdMaster, C_STYLENAME_YMD, PL_ERR_MSG, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' The integer style and the next one pass 0 as the third argument, with upper bounds
            ' of 999999999 and 999999 respectively.
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_IRISUR, 0, 0, 999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' The remaining numeric styles take their third argument from FK01 settings
            ' (gKetaSUR_SYOSU_DISP, gKetaJUR_SYOSU_DISP, gKetaTANKA_SYOSU_DISP). How these styles
            ' display therefore depends on global configuration, not on values fixed here.
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, 0, 9999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, 0, 9999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try


            '■スプレッドの列設定
            With Me.spdMaster.ActiveSheet

                ' The sheet is fixed at 130 columns and starts with no rows; rows are added
                ' elsewhere. The column-list loop below walks exactly these 130 indices.
                .ColumnCount = 130
                .RowCount = 0

                '非表示項目
                .Columns(enmCol.HenkoFlg).Visible = False
                ' Hidden columns still hold data for the row; they are only kept out of view.
                .Columns(enmCol.denCount).Visible = False

                .Columns(enmCol.Cd).Label = ("ｺｰﾄﾞ") : .Columns(enmCol.Cd).Width = 110
                .Columns(enmCol.Nm1).Label = ("品名") : .Columns(enmCol.Nm1).Width = 300
                .Columns(enmCol.Km).Label = ("カナ") : .Columns(enmCol.Km).Width = 300
                .Columns(enmCol.Rm).Label = ("略名") : .Columns(enmCol.Rm).Width = 150

                ' Columns with code or flag values are hidden and paired with a visible name
                ' column next to them, such as HinSyuCd with HinSyuCdNm.
                .Columns(enmCol.HinSyuCd).Visible = False

                .Columns(enmCol.HinSyuCdNm).Label = ("商品種別") : .Columns(enmCol.HinSyuCdNm).Width = 90

                .Columns(enmCol.Bikou).Label = ("備考") : .Columns(enmCol.Bikou).Width = 290
                .Columns(enmCol.Bikou2).Label = ("備考2") : .Columns(enmCol.Bikou2).Width = 290
                .Columns(enmCol.Bikou3).Label = ("備考3") : .Columns(enmCol.Bikou3).Width = 290

                ' This header cell's text comes from a global setting. Spanning two columns makes
                ' the code column and the name column share one header; the other paired groups
                ' set Label on the code column instead.
                .ColumnHeader.Cells(0, enmCol.HinBnrCd1).Text = gstrHIN_BNR1
                .ColumnHeader.Cells(0, enmCol.HinBnrCd1).ColumnSpan = 2
                .Columns(enmCol.HinBnrCd1).Width = 50
                .Columns(enmCol.HinBnrNm1).Label = gstrHIN_BNR1 & ("名称") : .Columns(enmCol.HinBnrNm1).Width = 120
                .ColumnHeader.Cells(0, enmCol.HinBnrCd2).ColumnSpan = 2
                .Columns(enmCol.HinBnrCd2).Label = (gstrHIN_BNR2) : .Columns(enmCol.HinBnrCd2).Width = 50
                .Columns(enmCol.HinBnrNm2).Label = gstrHIN_BNR2 & ("名称") : .Columns(enmCol.HinBnrNm2).Width = 120
                .ColumnHeader.Cells(0, enmCol.HinBnrCd3).ColumnSpan = 2
                .Columns(enmCol.HinBnrCd3).Label = (gstrHIN_BNR3) : .Columns(enmCol.HinBnrCd3).Width = 50
                ' The third classification name column is 100 wide, while the first two are 120.
                .Columns(enmCol.HinBnrNm3).Label = gstrHIN_BNR3 & ("名称") : .Columns(enmCol.HinBnrNm3).Width = 100
                .ColumnHeader.Cells(0, enmCol.SeibiBnrCd).ColumnSpan = 2
                .Columns(enmCol.SeibiBnrCd).Label = ("整備分類") : .Columns(enmCol.SeibiBnrCd).Width = 50
                .Columns(enmCol.SeibiBnrNm).Label = ("整備分類名") : .Columns(enmCol.SeibiBnrNm).Width = 150
                .Columns(enmCol.TaniNm).Label = ("単位") : .Columns(enmCol.TaniNm).Width = 60
                .Columns(enmCol.TaniJur).Label = ("単位重量") : .Columns(enmCol.TaniJur).Width = 90
                .Columns(enmCol.GazoPath).Label = ("画像パス") : .Columns(enmCol.GazoPath).Width = 150
                .Columns(enmCol.Comment).Label = ("コメント") : .Columns(enmCol.Comment).Width = 170

                .Columns(enmCol.TanpinFl).Visible = False

                .Columns(enmCol.TanpinFlNm).Label = ("単品管理") : .Columns(enmCol.TanpinFlNm).Width = 80

                .Columns(enmCol.KizaiFl).Visible = False

                .Columns(enmCol.KizaiFlNm).Label = ("機材タイプ") : .Columns(enmCol.KizaiFlNm).Width = 120

                .Columns(enmCol.NouhinPrinFl).Visible = False
                .Columns(enmCol.NouhinPrinFlNm).Label = ("伝票印刷") : .Columns(enmCol.NouhinPrinFlNm).Width = 80

                ' One header spans the five narrow HinKbn columns, so only HinKbn1 gets a label.
                .ColumnHeader.Cells(0, enmCol.HinKbn1).ColumnSpan = 5
                .Columns(enmCol.HinKbn1).Label = ("商品区分1～5") : .Columns(enmCol.HinKbn1).Width = 25
                .Columns(enmCol.HinKbn2).Width = 25
                .Columns(enmCol.HinKbn3).Width = 25
                .Columns(enmCol.HinKbn4).Width = 25
                .Columns(enmCol.HinKbn5).Width = 25
                .Columns(enmCol.JigyouCd).Visible = False
                .Columns(enmCol.JigyouRm).Label = ("事業所") : .Columns(enmCol.JigyouRm).Width = 100
                .Columns(enmCol.ZaikoYouhi).Visible = False
                .Columns(enmCol.ZaikoYouhiNm).Label = ("在庫管理要否") : .Columns(enmCol.ZaikoYouhiNm).Width = 95
                .Columns(enmCol.KngHsuFl).Visible = False
                .Columns(enmCol.KngHsuFlNm).Label = ("金額端数区分") : .Columns(enmCol.KngHsuFlNm).Width = 95
                .Columns(enmCol.KakerituYouhi).Visible = False
                .Columns(enmCol.KakerituYouhiNm).Label = ("掛率使用要否") : .Columns(enmCol.KakerituYouhiNm).Width = 95
                .Columns(enmCol.GenkaHou).Visible = False
                .Columns(enmCol.GenkaHouNm).Label = ("販売原価計算法") : .Columns(enmCol.GenkaHouNm).Width = 130
                .Columns(enmCol.TanaHou).Visible = False
                .Columns(enmCol.TanaHouNm).Label = ("棚卸評価法") : .Columns(enmCol.TanaHouNm).Width = 130

                .Columns(enmCol.KazeiUriCd).Visible = False
                ' The vbCrLf gives a two-line header. The column-list loop at the end removes it
                ' again, so the list shows 課税区分(売上).
                .Columns(enmCol.KazeiUriRm).Label = "課税区分" & vbCrLf & "(売上)" : .Columns(enmCol.KazeiUriRm).Width = 70
                .Columns(enmCol.KazeiSirCd).Visible = False
                .Columns(enmCol.KazeiSirRm).Label = "課税区分" & vbCrLf & "(仕入)" : .Columns(enmCol.KazeiSirRm).Width = 70
                .Columns(enmCol.JisyaTasyaFl).Visible = False
                .Columns(enmCol.JisyaTasyaFlNm).Label = "Wﾚﾝﾀﾙ品" & vbCrLf & "として使用" : .Columns(enmCol.JisyaTasyaFlNm).Width = 80
                .Columns(enmCol.HosyoNissu).Label = ("保証日数") : .Columns(enmCol.HosyoNissu).Width = 60
                .Columns(enmCol.IdleValidKbn).Visible = False
                .Columns(enmCol.IdleValidKbnNm).Label = "遊休有効区分" : .Columns(enmCol.IdleValidKbnNm).Width = 80
                .Columns(enmCol.SeibiNissu).Label = "標準整備日数" : .Columns(enmCol.SeibiNissu).Width = 60
                .ColumnHeader.Cells(0, enmCol.TokskCd).ColumnSpan = 2
                .Columns(enmCol.TokskCd).Label = "得意先" : .Columns(enmCol.TokskCd).Width = 125
                .Columns(enmCol.TokskRm).Label = "得意先略名" : .Columns(enmCol.TokskRm).Width = 160
                .ColumnHeader.Cells(0, enmCol.SirskCd).ColumnSpan = 2
                .Columns(enmCol.SirskCd).Label = "仕入先" : .Columns(enmCol.SirskCd).Width = 125
                .Columns(enmCol.SirskRm).Label = "仕入先略名" : .Columns(enmCol.SirskRm).Width = 160
                .Columns(enmCol.SyokeihiFl).Label = "諸経費区分" : .Columns(enmCol.SyokeihiFl).Width = 50
                ' There are three parallel debit account and sub-account columns, one set per
                ' accounting-software variant. The block below keeps at most one set visible.
                .Columns(enmCol.BugyoKariKmk).Label = "借方科目" : .Columns(enmCol.BugyoKariKmk).Width = 60
                .Columns(enmCol.DaijinKariKmk).Label = "借方科目" : .Columns(enmCol.DaijinKariKmk).Width = 60
                .Columns(enmCol.YayoiKariKmk).Label = "借方科目" : .Columns(enmCol.YayoiKariKmk).Width = 160
                .Columns(enmCol.KariHjoFl).Label = "借方補助使用" : .Columns(enmCol.KariHjoFl).Width = 60
                .Columns(enmCol.BugyoKariHjo).Label = "借方補助" : .Columns(enmCol.BugyoKariHjo).Width = 60
                .Columns(enmCol.DaijinKariHjo).Label = "借方補助" : .Columns(enmCol.DaijinKariHjo).Width = 60
                .Columns(enmCol.YayoiKariHjo).Label = "借方補助" : .Columns(enmCol.YayoiKariHjo).Width = 160


                '諸経費関連列設定
                If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    '未払い計上　採用時
                    .Columns(enmCol.SyokeihiFl).Visible = True

                    ' If gunyKAIKEI_SOFT matches none of these cases, all three variant sets stay
                    ' visible. The single-software cases hide the other two sets and leave
                    ' KariHjoFl visible.
                    Select Case gunyKAIKEI_SOFT
                        Case FKDef.genmKaikeiSoft.Non
                            ' The two-argument Columns form covers every index from BugyoKariKmk
                            ' through YayoiKariHjo inclusive. This depends on the enmCol ordering
                            ' placing all debit columns, and anything between them, inside that
                            ' span.
                            .Columns(enmCol.BugyoKariKmk, enmCol.YayoiKariHjo).Visible = False
                        Case FKDef.genmKaikeiSoft.Bugyo_i
                            .Columns(enmCol.YayoiKariKmk).Visible = False
                            .Columns(enmCol.YayoiKariHjo).Visible = False
                            .Columns(enmCol.DaijinKariKmk).Visible = False
                            .Columns(enmCol.DaijinKariHjo).Visible = False
                        Case FKDef.genmKaikeiSoft.Daijin
                            .Columns(enmCol.YayoiKariKmk).Visible = False
                            .Columns(enmCol.YayoiKariHjo).Visible = False
                            .Columns(enmCol.BugyoKariKmk).Visible = False
                            .Columns(enmCol.BugyoKariHjo).Visible = False
                        Case FKDef.genmKaikeiSoft.Yayoi
                            .Columns(enmCol.BugyoKariKmk).Visible = False
                            .Columns(enmCol.BugyoKariHjo).Visible = False
                            .Columns(enmCol.DaijinKariKmk).Visible = False
                            .Columns(enmCol.DaijinKariHjo).Visible = False
                    End Select

                Else
                    '未払い計上　不採用時
                    .Columns(enmCol.SyokeihiFl, enmCol.YayoiKariHjo).Visible = False
                End If

                '価格入力
                .Columns(enmCol.HgenTnkNuki, enmCol.ZaikoTnkNuki).Width = 100
                ' The price columns fall into groups by pricing scheme: sales, base fee, bulk
                ' rental, daily rental and monthly rental. The bracketed prefix on the first label
                ' line names the group.
                .Columns(enmCol.HgenTnkNuki).Label = ("[販売]" & vbCrLf & "標準原価単価")
                .Columns(enmCol.HuriTnkNuki).Label = ("[販売]" & vbCrLf & "標準売上単価")
                .Columns(enmCol.UriTnk1_Nuki).Label = ("[販売]" & vbCrLf & "売上単価１")
                .Columns(enmCol.UriTnk2_Nuki).Label = ("[販売]" & vbCrLf & "売上単価２")
                .Columns(enmCol.UriTnk3_Nuki).Label = ("[販売]" & vbCrLf & "売上単価３")
                .Columns(enmCol.UriTnk4_Nuki).Label = ("[販売]" & vbCrLf & "売上単価４")
                .Columns(enmCol.HsirTnkNuki).Label = ("[販売]" & vbCrLf & "標準仕入単価")

                .Columns(enmCol.HgenTnkNukiKihon).Label = ("[基本料]" & vbCrLf & "標準原価単価")
                .Columns(enmCol.HuriTnkNukiKihon).Label = ("[基本料]" & vbCrLf & "標準売上単価")
                .Columns(enmCol.UriTnk1_NukiKihon).Label = ("[基本料]" & vbCrLf & "売上単価１")
                .Columns(enmCol.UriTnk2_NukiKihon).Label = ("[基本料]" & vbCrLf & "売上単価２")
                .Columns(enmCol.UriTnk3_NukiKihon).Label = ("[基本料]" & vbCrLf & "売上単価３")
                .Columns(enmCol.UriTnk4_NukiKihon).Label = ("[基本料]" & vbCrLf & "売上単価４")

                .Columns(enmCol.HgenTnkNukiRent).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "標準原価単価")
                .Columns(enmCol.HuriTnkNukiRent).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "標準売上単価")
                .Columns(enmCol.UriTnk1_NukiRent).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価１")
                .Columns(enmCol.UriTnk2_NukiRent).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価２")
                .Columns(enmCol.UriTnk3_NukiRent).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価３")
                .Columns(enmCol.UriTnk4_NukiRent).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価４")

                .Columns(enmCol.HgenTnkNukiHi).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "標準原価単価")
                .Columns(enmCol.HuriTnkNukiHi).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "標準売上単価")
                .Columns(enmCol.UriTnk1_NukiHi).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価１")
                .Columns(enmCol.UriTnk2_NukiHi).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価２")
                .Columns(enmCol.UriTnk3_NukiHi).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価３")
                .Columns(enmCol.UriTnk4_NukiHi).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価４")

                .Columns(enmCol.HgenTnkNukiTuki).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "標準原価単価")
                .Columns(enmCol.HuriTnkNukiTuki).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "標準売上単価")
                .Columns(enmCol.UriTnk1_NukiTuki).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価１")
                .Columns(enmCol.UriTnk2_NukiTuki).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価２")
                .Columns(enmCol.UriTnk3_NukiTuki).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価３")
                .Columns(enmCol.UriTnk4_NukiTuki).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価４")

                .Columns(enmCol.MessonTnkNuki).Label = ("滅失・全損単価")
                .Columns(enmCol.MessonGenTnkNuki).Label = ("滅失・全損原単価")
                .Columns(enmCol.ZaikoTnkNuki).Label = ("在庫単価")

                '非表示項目
                .Columns(enmCol.HinCd_Accessory_1, enmCol.Sur_Accessory_10).Visible = False
                .Columns(enmCol.SiyoKbn).Visible = False

                .Columns(enmCol.SiyoKbnNm).Label = ("使用区分") : .Columns(enmCol.SiyoKbnNm).Width = 100

                '監査列
                .Columns(enmCol.TrkYmd).Label = ("登録日時") : .Columns(enmCol.TrkYmd).Width = 140
                ' The audit columns TrkYmd through Cnter are later locked together as one range in
                ' SetSpdCellLock. That code therefore expects them to stay adjacent in enmCol.
                .Columns(enmCol.MntYmd).Label = ("更新日時") : .Columns(enmCol.MntYmd).Width = 140
                .Columns(enmCol.Inpman).Label = ("入力担当者") : .Columns(enmCol.Inpman).Width = 95
                .Columns(enmCol.Cnter).Label = ("更新回数") : .Columns(enmCol.Cnter).Width = 70

                ' PreJigyouCd has no label and is only hidden.
                .Columns(enmCol.PreJigyouCd).Visible = False

            End With

            'フォーカスを当てておく列札を設定(初回便宜上)
            m_chgCol = enmCol.HenkoFlg            'データ変更FLGの列位置
            m_delCol = enmCol.DelBtn           '削除ﾁｪｯｸﾎﾞｯｸｽの列位置
            m_cdCol = enmCol.Cd   'コードの列位置
            m_nmCol = enmCol.Nm1   '品名
            m_rmCol = enmCol.Rm   '略名

            m_trkCol = enmCol.TrkYmd   '登録日時の列位置

            'クリア
            '一覧表表示列・非表示列設定
            m_itiranColList = New List(Of typItiranItem)
            m_itiranColHyojiOff = New List(Of typItiranItem)

            With spdMaster.ActiveSheet

                ' Visits all 130 columns after the visibility settings above are final. Each
                ' column not excluded goes into exactly one of the two lists, so the lists reflect
                ' the options handled earlier.
                For ii As Integer = 0 To .ColumnCount - 1

                    '一覧表対象外列は除く
                    If ii = 2 OrElse ii = 3 OrElse _
                       ii = 6 OrElse _
                       ii = 32 OrElse ii = 33 OrElse ii = 34 OrElse ii = 35 _
                       Then
                        ' The excluded indices 2, 3, 6 and 32 to 35 are literal numbers, not
                        ' enmCol members. Reordering enmCol would change which columns are left
                        ' out of the lists.
                        Continue For
                    End If

                    Dim PL_typItem As New typItiranItem
                    ' Line breaks are removed so two-line headers become a single-line caption.
                    ' For example, "[販売]" + vbCrLf + "売上単価１" becomes "[販売]売上単価１".
                    PL_typItem.Initialize(ii, .Columns(ii).Label.Replace(vbCrLf, ""))
                    'スプレッドの表示/非表示を反映
                    If .Columns(ii).Visible = False Then
                        '非表示リストへ追加
                        m_itiranColHyojiOff.Add(PL_typItem)
                    Else
                        '表示リストへ追加
                        m_itiranColList.Add(PL_typItem)
                    End If
                Next
            End With


            ' Reached only when every style helper returned 0 and no exception occurred.
            SetSpdDefine = 0


        Catch ex As Exception
            ' The message adds the declaring type and method name, read from the current stack
            ' frame, after the exception text.
            PL_ERR_MSG = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.Name
        Finally

            ' The dialog appears for helper failures as well as for exceptions, because both leave
            ' text in PL_ERR_MSG.
            If PL_ERR_MSG <> "" Then
                MessageBox.Show(PL_ERR_MSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Function

    ''' <summary>
    ''' Applies edit state to rows PI_FirstRow through PI_LastRow. Every decision reads TrkYmd from
    ''' the first row only, so the whole block is treated as either all new rows or all saved rows.
    ''' Errors go back through PO_ErrMsg instead of a dialog, so the caller must report them.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim II_StartColumn As Integer   '開始列ｲﾝﾃﾞｯｸｽ
        Dim II_EndColumn As Integer     '最終列ｲﾝﾃﾞｯｸｽ

        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""

            II_StartColumn = 0
            II_EndColumn = 0

            '削除チェックボックス列
            If m_kengenDel Or spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" Then
                ' The delete checkbox is editable when the user has delete permission, or when the
                ' row is new (TrkYmd is empty). The cell state and the Locked flag are both set,
                ' so the two stay in agreement.
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, genmCellState.Editable_Skip)    'UnLock
                spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False
            Else
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = True
            End If

            ' And binds tighter than Or, so this reads as (add permission and new row) or (edit
            ' permission and saved row). For example, a new row with m_kengenAdd True and
            ' m_kengenEdt False is editable. A saved row with the same flags takes the Else branch
            ' and is fully locked.
            If m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" _
                Or m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then

                ' Everything from Cd to the last column is unlocked first, and the calls below
                ' lock specific columns again. This order matters, because a later SetCellState
                ' call overrides an earlier one for the same cells.
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)   'UnLock

                ' A saved row keeps its code fixed, while a new row's code stays editable.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    'コード 編集モード
                    SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, genmCellState.UnEditable_Skip)               'Lock
                End If

                Dim PL_col As Integer = 0

                '分類１名称
                PL_col = enmCol.HinBnrNm1
                ' Name columns that go with code columns are locked, so only the code side of each
                ' pair can be entered.
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '分類２名称
                PL_col = enmCol.HinBnrNm2
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '分類３名称
                PL_col = enmCol.HinBnrNm3
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '整備分類名
                PL_col = enmCol.SeibiBnrNm
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '得意先略名
                PL_col = enmCol.TokskRm
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '仕入先略名
                PL_col = enmCol.SirskRm
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '監査列
                II_StartColumn = enmCol.TrkYmd
                II_EndColumn = enmCol.Cnter
                ' Locks the whole audit range in one call, from TrkYmd through Cnter.
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, II_StartColumn, PI_LastRow, II_EndColumn, genmCellState.UnEditable_Skip)

                Dim II_Loop As Integer

                ' SetLockCell_Syokeihi runs row by row after the general unlock, so the states it
                ' sets for the expense-related columns are the final ones.
                For II_Loop = PI_FirstRow To PI_LastRow

                    Call SetLockCell_Syokeihi(II_Loop) '諸経費関係

                Next

            Else
                '権限なし：全部Lock
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, Me.spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
            End If


            ' Set only when no exception occurred; otherwise the result stays -255 and PO_ErrMsg
            ' holds the detail.
            SetSpdCellLock = 0
        Catch ex As Exception
            ' Builds the same message format as SetSpdDefine but shows nothing; the caller decides
            ' how to report it.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.Name
        End Try

    End Function


#End Region

End Class
