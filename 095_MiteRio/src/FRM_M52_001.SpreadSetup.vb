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

        ' The result stays -255 unless every step succeeds. An Exit Try after a failed style
        ' helper leaves it at -255, and Finally still shows whatever message the helper returned.
        SetSpdDefine = -255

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
            Dim PL_sheetSelect As FarPoint.Win.Spread.Model.ISheetSelectionModel = Me.spdMaster.ActiveSheet.Models.Selection
            PL_sheetSelect.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
            PL_sheetSelect.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            'シートモード設定 
            Me.spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            '■スプレッドのスタイル設定
            If AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, PL_ERR_MSG, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, PL_ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_RIGHT, PL_ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_MULTILINE, PL_ERR_MSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            ' Changes the style just added to top alignment and multiline. The DirectCast needs
            ' the style's CellType to be a TextCellType; anything else throws, and the Catch
            ' reports it.
            Dim PL_Style As FarPoint.Win.Spread.NamedStyle = Me.spdMaster.NamedStyles.Find(C_STYLENAME_TEXT_MULTILINE)
            PL_Style.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Top
            'セル内改行設定
            DirectCast(PL_Style.CellType, FarPoint.Win.Spread.CellType.TextCellType).Multiline = True
            If AddNamedStyle_DateTime(Me.spdMaster, C_STYLENAME_YMD, PL_ERR_MSG, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' Same arguments as the integer style above except the upper bound: 999999 here
            ' against 999999999.
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_IRISUR, 0, 0, 999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' The decimal digits for quantity, weight and unit price come from FK01 settings, so
            ' the displayed precision follows configuration.
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, 0, 9999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, 0, 9999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, 0, 999999999, True, PL_ERR_MSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try


            '■スプレッドの列設定
            With Me.spdMaster.ActiveSheet

                ' Valid column indexes are 0 to 129. Every index used here, in SetSpdCellLock and
                ' in the m_ column fields must stay below 130.
                .ColumnCount = 130
                ' The grid starts with no rows. Rows are added later, and each call to
                ' SetSpdCellLock sets their lock state.
                .RowCount = 0

                '非表示項目
                .Columns(0).Visible = False
                .Columns(1).Visible = False

                .Columns(3).Label = ("ｺｰﾄﾞ") : .Columns(3).Width = 110
                .Columns(6).Label = ("品名") : .Columns(6).Width = 300
                .Columns(7).Label = ("カナ") : .Columns(7).Width = 300
                .Columns(8).Label = ("略名") : .Columns(8).Width = 150

                .Columns(9).Visible = False

                .Columns(10).Label = ("商品種別") : .Columns(10).Width = 90

                .Columns(58).Label = ("備考") : .Columns(58).Width = 290
                .Columns(59).Label = ("備考2") : .Columns(59).Width = 290
                .Columns(60).Label = ("備考3") : .Columns(60).Width = 290

                .ColumnHeader.Cells(0, 4).Text = gstrHIN_BNR1
                ' A span of 2 puts code column 4 and name column 5 under one header cell. The
                ' spans at 18, 20, 22, 54 and 56 pair columns the same way.
                .ColumnHeader.Cells(0, 4).ColumnSpan = 2
                .Columns(4).Width = 50
                .Columns(5).Label = gstrHIN_BNR1 & ("名称") : .Columns(5).Width = 120
                .ColumnHeader.Cells(0, 18).ColumnSpan = 2
                .Columns(18).Label = (gstrHIN_BNR2) : .Columns(18).Width = 50
                .Columns(19).Label = gstrHIN_BNR2 & ("名称") : .Columns(19).Width = 120
                .ColumnHeader.Cells(0, 20).ColumnSpan = 2
                .Columns(20).Label = (gstrHIN_BNR3) : .Columns(20).Width = 50
                .Columns(21).Label = gstrHIN_BNR3 & ("名称") : .Columns(21).Width = 100
                .ColumnHeader.Cells(0, 22).ColumnSpan = 2
                .Columns(22).Label = ("整備分類") : .Columns(22).Width = 50
                .Columns(23).Label = ("整備分類名") : .Columns(23).Width = 150
                .Columns(11).Label = ("単位") : .Columns(11).Width = 60
                .Columns(24).Label = ("単位重量") : .Columns(24).Width = 90
                .Columns(25).Label = ("画像パス") : .Columns(25).Width = 150
                .Columns(26).Label = ("コメント") : .Columns(26).Width = 170

                .Columns(16).Visible = False

                .Columns(17).Label = ("単品管理") : .Columns(17).Width = 80

                .Columns(12).Visible = False

                .Columns(13).Label = ("機材タイプ") : .Columns(13).Width = 120

                .Columns(27).Visible = False
                .Columns(28).Label = ("伝票印刷") : .Columns(28).Width = 80

                ' A span of 5 puts columns 31 to 35 under the single label set on column 31.
                .ColumnHeader.Cells(0, 31).ColumnSpan = 5
                .Columns(31).Label = ("商品区分1～5") : .Columns(31).Width = 25
                .Columns(32).Width = 25
                .Columns(33).Width = 25
                .Columns(34).Width = 25
                .Columns(35).Width = 25
                .Columns(29).Visible = False
                .Columns(30).Label = ("事業所") : .Columns(30).Width = 100
                .Columns(14).Visible = False
                .Columns(15).Label = ("在庫管理要否") : .Columns(15).Width = 95
                .Columns(36).Visible = False
                .Columns(37).Label = ("金額端数区分") : .Columns(37).Width = 95
                .Columns(38).Visible = False
                .Columns(39).Label = ("掛率使用要否") : .Columns(39).Width = 95
                .Columns(40).Visible = False
                .Columns(41).Label = ("販売原価計算法") : .Columns(41).Width = 130
                .Columns(42).Visible = False
                .Columns(43).Label = ("棚卸評価法") : .Columns(43).Width = 130

                .Columns(44).Visible = False
                .Columns(45).Label = "課税区分" & vbCrLf & "(売上)" : .Columns(45).Width = 70
                .Columns(46).Visible = False
                .Columns(47).Label = "課税区分" & vbCrLf & "(仕入)" : .Columns(47).Width = 70
                .Columns(48).Visible = False
                .Columns(49).Label = "Wﾚﾝﾀﾙ品" & vbCrLf & "として使用" : .Columns(49).Width = 80
                .Columns(50).Label = ("保証日数") : .Columns(50).Width = 60
                .Columns(51).Visible = False
                .Columns(52).Label = "遊休有効区分" : .Columns(52).Width = 80
                .Columns(53).Label = "標準整備日数" : .Columns(53).Width = 60
                .ColumnHeader.Cells(0, 54).ColumnSpan = 2
                .Columns(54).Label = "得意先" : .Columns(54).Width = 125
                .Columns(55).Label = "得意先略名" : .Columns(55).Width = 160
                .ColumnHeader.Cells(0, 56).ColumnSpan = 2
                .Columns(56).Label = "仕入先" : .Columns(56).Width = 125
                .Columns(57).Label = "仕入先略名" : .Columns(57).Width = 160
                .Columns(61).Label = "諸経費区分" : .Columns(61).Width = 50
                .Columns(62).Label = "借方科目" : .Columns(62).Width = 60
                .Columns(63).Label = "借方科目" : .Columns(63).Width = 60
                .Columns(64).Label = "借方科目" : .Columns(64).Width = 160
                .Columns(65).Label = "借方補助使用" : .Columns(65).Width = 60
                .Columns(66).Label = "借方補助" : .Columns(66).Width = 60
                .Columns(67).Label = "借方補助" : .Columns(67).Width = 60
                .Columns(68).Label = "借方補助" : .Columns(68).Width = 160


                '諸経費関連列設定
                If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    '未払い計上　採用時
                    .Columns(61).Visible = True

                    ' Each accounting package keeps one of the three debit account columns 62, 63,
                    ' 64 and the matching sub-account column 66, 67, 68. Bugyo_i keeps 62/66,
                    ' Daijin keeps 63/67 and Yayoi keeps 64/68. Column 65 stays visible for all
                    ' three.
                    Select Case gunyKAIKEI_SOFT
                        Case FKDef.genmKaikeiSoft.Non
                            ' Columns(62, 68) is an inclusive range, so all seven columns are
                            ' hidden.
                            .Columns(62, 68).Visible = False
                        Case FKDef.genmKaikeiSoft.Bugyo_i
                            .Columns(64).Visible = False
                            .Columns(68).Visible = False
                            .Columns(63).Visible = False
                            .Columns(67).Visible = False
                        Case FKDef.genmKaikeiSoft.Daijin
                            .Columns(64).Visible = False
                            .Columns(68).Visible = False
                            .Columns(62).Visible = False
                            .Columns(66).Visible = False
                        Case FKDef.genmKaikeiSoft.Yayoi
                            .Columns(62).Visible = False
                            .Columns(66).Visible = False
                            .Columns(63).Visible = False
                            .Columns(67).Visible = False
                    End Select

                Else
                    '未払い計上　不採用時
                    .Columns(61, 68).Visible = False
                End If

                '価格入力
                .Columns(69, 102).Width = 100
                .Columns(69).Label = ("[販売]" & vbCrLf & "標準原価単価")
                .Columns(70).Label = ("[販売]" & vbCrLf & "標準売上単価")
                .Columns(71).Label = ("[販売]" & vbCrLf & "売上単価１")
                .Columns(72).Label = ("[販売]" & vbCrLf & "売上単価２")
                .Columns(73).Label = ("[販売]" & vbCrLf & "売上単価３")
                .Columns(74).Label = ("[販売]" & vbCrLf & "売上単価４")
                .Columns(75).Label = ("[販売]" & vbCrLf & "標準仕入単価")

                .Columns(76).Label = ("[基本料]" & vbCrLf & "標準原価単価")
                .Columns(77).Label = ("[基本料]" & vbCrLf & "標準売上単価")
                .Columns(78).Label = ("[基本料]" & vbCrLf & "売上単価１")
                .Columns(79).Label = ("[基本料]" & vbCrLf & "売上単価２")
                .Columns(80).Label = ("[基本料]" & vbCrLf & "売上単価３")
                .Columns(81).Label = ("[基本料]" & vbCrLf & "売上単価４")

                .Columns(82).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "標準原価単価")
                .Columns(83).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "標準売上単価")
                .Columns(84).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価１")
                .Columns(85).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価２")
                .Columns(86).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価３")
                .Columns(87).Label = ("[ﾚﾝﾀﾙ_一括]" & vbCrLf & "売上単価４")

                .Columns(88).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "標準原価単価")
                .Columns(89).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "標準売上単価")
                .Columns(90).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価１")
                .Columns(91).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価２")
                .Columns(92).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価３")
                .Columns(93).Label = ("[ﾚﾝﾀﾙ_日]" & vbCrLf & "売上単価４")

                .Columns(94).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "標準原価単価")
                .Columns(95).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "標準売上単価")
                .Columns(96).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価１")
                .Columns(97).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価２")
                .Columns(98).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価３")
                .Columns(99).Label = ("[ﾚﾝﾀﾙ_月]" & vbCrLf & "売上単価４")

                .Columns(100).Label = ("滅失・全損単価")
                .Columns(101).Label = ("滅失・全損原単価")
                .Columns(102).Label = ("在庫単価")

                '非表示項目
                .Columns(105, 124).Visible = False
                .Columns(103).Visible = False

                .Columns(104).Label = ("使用区分") : .Columns(104).Width = 100

                '監査列
                .Columns(125).Label = ("登録日時") : .Columns(125).Width = 140
                .Columns(126).Label = ("更新日時") : .Columns(126).Width = 140
                .Columns(127).Label = ("入力担当者") : .Columns(127).Width = 95
                .Columns(128).Label = ("更新回数") : .Columns(128).Width = 70

                .Columns(129).Visible = False

            End With

            'フォーカスを当てておく列札を設定(初回便宜上)
            m_chgCol = 0            'データ変更FLGの列位置
            m_delCol = 2           '削除ﾁｪｯｸﾎﾞｯｸｽの列位置
            m_cdCol = 3   'コードの列位置
            m_nmCol = 6   '品名
            m_rmCol = 8   '略名

            m_trkCol = 125   '登録日時の列位置

            'クリア
            '一覧表表示列・非表示列設定
            m_itiranColList = New List(Of typItiranItem)
            m_itiranColHyojiOff = New List(Of typItiranItem)

            With spdMaster.ActiveSheet

                ' This loop must run after all visibility settings. It reads Visible to decide
                ' whether each column goes to the shown list or the hidden list.
                For ii As Integer = 0 To .ColumnCount - 1

                    '一覧表対象外列は除く
                    If ii = 2 OrElse ii = 3 OrElse _
                       ii = 6 OrElse _
                       ii = 32 OrElse ii = 33 OrElse ii = 34 OrElse ii = 35 _
                       Then
                        Continue For
                    End If

                    Dim PL_typItem As New typItiranItem
                    ' Line breaks are removed from the label, so a header like "課税区分" & vbCrLf &
                    ' "(売上)" is listed as "課税区分(売上)".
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


            SetSpdDefine = 0


        Catch ex As Exception
            ' The message joins the exception text with the type and name of the current method,
            ' so the dialog shows where the failure happened.
            PL_ERR_MSG = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.Name
        Finally

            ' The dialog shows both caught exceptions and failures that a style helper wrote into
            ' PL_ERR_MSG.
            If PL_ERR_MSG <> "" Then
                MessageBox.Show(PL_ERR_MSG, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Function

    ''' <summary>
    ''' Sets cell lock and edit state for rows PI_FirstRow to PI_LastRow from the user's add, edit
    ''' and delete rights. Returns 0 on success and -255 on an exception, with the message in
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim II_StartColumn As Integer   '開始列ｲﾝﾃﾞｯｸｽ
        Dim II_EndColumn As Integer     '最終列ｲﾝﾃﾞｯｸｽ

        SetSpdCellLock = -255

        Try
            ' Cleared first, so callers can test for an empty message after a call that returned
            ' 0.
            PO_ErrMsg = ""

            II_StartColumn = 0
            II_EndColumn = 0

            '削除チェックボックス列
            If m_kengenDel Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 125).Text = "" Then
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, genmCellState.Editable_Skip)    'UnLock
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, 2).Locked = False
            Else
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, 2).Locked = True
            End If

            ' VB evaluates And before Or, so this reads as (add right And new row) Or (edit right
            ' And saved row). An empty column 125 marks an unsaved row. Only the first row's value
            ' is checked, and it decides the state of the whole range.
            If m_kengenAdd And spdMaster.ActiveSheet.Cells(PI_FirstRow, 125).Text = "" _
                Or m_kengenEdt And spdMaster.ActiveSheet.Cells(PI_FirstRow, 125).Text <> "" Then

                ' This broad unlock runs first on purpose. The SetCellState calls below lock
                ' single columns again, so moving it after them would undo those locks.
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 3, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.Editable_NoSkip)   'UnLock

                ' The code column can be edited only on new rows. Once a row has a registration
                ' time, its code stays locked.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 125).Text <> "" Then
                    'コード 編集モード
                    SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 3, PI_LastRow, 3, genmCellState.UnEditable_Skip)               'Lock
                End If

                Dim PL_col As Integer = 0

                '分類１名称
                PL_col = 5
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '分類２名称
                PL_col = 19
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '分類３名称
                PL_col = 21
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '整備分類名
                PL_col = 23
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '得意先略名
                PL_col = 55
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '仕入先略名
                PL_col = 57
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, PL_col, PI_LastRow, PL_col, genmCellState.UnEditable_Skip)

                '監査列
                II_StartColumn = 125
                II_EndColumn = 128
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, II_StartColumn, PI_LastRow, II_EndColumn, genmCellState.UnEditable_Skip)

                Dim II_Loop As Integer

                ' This runs per row after the broad unlock, so the state SetLockCell_Syokeihi sets
                ' for each row is not overwritten by this method.
                For II_Loop = PI_FirstRow To PI_LastRow

                    Call SetLockCell_Syokeihi(II_Loop) '諸経費関係

                Next

            Else
                '権限なし：全部Lock
                SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 3, PI_LastRow, Me.spdMaster.ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
            End If


            SetSpdCellLock = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackFrame(0).GetMethod.Name
        End Try

    End Function


#End Region

End Class
