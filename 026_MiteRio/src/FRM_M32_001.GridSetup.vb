Imports LornefenCommon
Imports MiteRio.SpdComm.genmCellState

Partial Public Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"
    'GCOM（ｽﾌﾟﾚｯﾄﾞ関連）

#End Region

    ''' <summary>
    ''' Defines styles, column layout and column indexes. Returns 0 on success or -255 on failure;
    ''' any message is already shown here.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strMSG As String = ""
        Dim RTN As Integer = -255

        Try

            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(spdMaster)
            Call SpdComm.ChangeInputmap(spdMaster)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'Named Style
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, strMSG, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo EXITPROC
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT_RIGHT, strMSG, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then GoTo EXITPROC
            ' The integer style uses no decimal places and a range of 0 to 999999999.
            If SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strMSG, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then GoTo EXITPROC

            With spdMaster.ActiveSheet
                ' Every column index in this file is a literal position in this 112-column layout
                ' (0 to 111). Inserting or moving a column means updating every literal here, in
                ' both lock methods and in the m_*Col values. Setting RowCount to 0 discards any
                ' existing rows.
                .ColumnCount = 112
                .RowCount = 0
                .Columns.Get(0).Visible = False
                .Columns.Get(1).Label = "削除" : .Columns.Get(1).Width = 40         '削除
                .Columns.Get(2).Label = "ｺｰﾄﾞ" : .Columns.Get(2).Width = 110        'コード
                .Columns.Get(3).Label = "名称１" : .Columns.Get(3).Width = 290      '名称１
                .Columns.Get(4).Label = "名称２" : .Columns.Get(4).Width = 290      '名称２
                .Columns.Get(5).Label = "敬称" : .Columns.Get(5).Width = 60         '敬称
                .Columns.Get(6).Label = "略名" : .Columns.Get(6).Width = 150        '略名
                .Columns.Get(7).Label = "郵便番号" : .Columns.Get(7).Width = 70    '郵便番号
                .Columns.Get(8).Label = "住所１" : .Columns.Get(8).Width = 290     '住所１
                .Columns.Get(9).Label = "住所２" : .Columns.Get(9).Width = 290     '住所２
                .Columns.Get(10).Label = "電話番号" : .Columns.Get(10).Width = 170       '電話番号
                .Columns.Get(11).Label = "FAX" : .Columns.Get(11).Width = 170            'fax
                .Columns.Get(12).Label = "メール" : .Columns.Get(12).Width = 200          'メール
                .Columns.Get(13).Label = "URL" : .Columns.Get(13).Width = 200            'url
                .Columns.Get(14).Label = "カナ" : .Columns.Get(14).Width = 180           'カナ
                .Columns.Get(15).Label = "備考" : .Columns.Get(15).Width = 290           '備考１
                .Columns.Get(16).Label = "備考2" : .Columns.Get(16).Width = 290          '備考２
                .Columns.Get(17).Label = "備考3" : .Columns.Get(17).Width = 290          '備考３
                .Columns.Get(18).Label = "先方担当者" : .Columns.Get(18).Width = 180     '先方担当者
                ' The header of column 21 spans columns 21 and 22, so only column 21 gets the
                ' label and column 22 gets only a width.
                .ColumnHeader.Cells.Get(0, 21).ColumnSpan = 2
                .Columns.Get(21).Label = "営業担当" : .Columns.Get(21).Width = 60        '営業担当者ｺｰﾄﾞ
                .Columns.Get(22).Width = 100        '営業担当者名
                .Columns.Get(23).Visible = False                                    '事業所ｺｰﾄﾞ
                .Columns.Get(24).Label = "事業所" : .Columns.Get(24).Width = 100     '事業所
                .Columns.Get(25).Visible = False                                    '請求先として使用区分
                .Columns.Get(26).Label = "請求先として使用" : .Columns.Get(26).Width = 100 '請求先として使用区分
                .Columns.Get(27).Label = "請求先" : .Columns.Get(27).Width = 80 '請求先コード
                .Columns.Get(33).Label = "入金ｸﾞﾙｰﾌﾟ" : .Columns.Get(33).Width = 110      '得意先入金グループコード
                .Columns.Get(29).Label = "締切形式" : .Columns.Get(29).Width = 120        '締日設定形式
                .Columns.Get(28).Visible = False                                    '締日算出方法区分
                .Columns.Get(30).Visible = False                                    '締日１
                .Columns.Get(31).Visible = False                                    '締日２
                .Columns.Get(32).Visible = False                                    '締日３
                .Columns.Get(34).Label = "月締" & vbCrLf & "回収方法" : .Columns.Get(34).Width = 75       '月締売掛金回収方法区分
                .Columns.Get(35).Label = "都度" & vbCrLf & "回収方法" : .Columns.Get(35).Width = 75        'つど売掛金回収方法区分
                .Columns.Get(36).Label = "中間決算" & vbCrLf & "回収方法" : .Columns.Get(36).Width = 75     '中間決算売掛金回収方法区分
                .Columns.Get(37).Label = "本決算" & vbCrLf & "回収方法" : .Columns.Get(37).Width = 75    '本決算売掛金回収方法区分
                .Columns.Get(38).Visible = False                                    '現掛区分
                .Columns.Get(39).Label = "請求書種類" : .Columns.Get(39).Width = 85   '請求書単位区分
                .Columns.Get(40).Visible = False                                    '消費税単位区分
                .Columns.Get(41).Label = "金額端数区分" : .Columns.Get(41).Width = 95 '金額端数区分
                .Columns.Get(42).Visible = False                                    '消費税在り区分
                .Columns.Get(43).Label = "税処理区分" : .Columns.Get(43).Width = 110         '消費税課税区分
                .Columns.Get(44).Visible = False                                    '現場別請求時外税区分
                .Columns.Get(45).Label = "現場別請求時外税" : .Columns.Get(45).Width = 100       '現場別請求時外税区分
                .Columns.Get(46).Visible = False                                    '消費税端数区分
                .Columns.Get(47).Label = "税端数区分" : .Columns.Get(47).Width = 90           '消費税端数区分
                .Columns.Get(48).Visible = False                                    '現掛区分
                .Columns.Get(49).Label = "現掛区分" : .Columns.Get(49).Width = 100           '現掛区分
                .Columns.Get(50).Visible = False                                    '得意先種別
                .Columns.Get(51).Label = "得意先種別" : .Columns.Get(51).Width = 95           '得意先種別
                .Columns.Get(52).Visible = False                                    '手数料請負区分
                .ColumnHeader.Cells(0, 53).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
                .Columns.Get(53).Label = "手数料" & vbCrLf & "負担区分" : .Columns.Get(53).Width = 85           '手数料請負区分
                .Columns.Get(54).Label = "手形ｻｲﾄ" : .Columns.Get(54).Width = 60           '手形サイト区分
                ' The header spans columns 55 and 56 under one label.
                .ColumnHeader.Cells(0, 55).ColumnSpan = 2
                .Columns.Get(55).Label = "取引口座" : .Columns.Get(55).Width = 80           '取引口座
                .Columns.Get(56).Width = 220        '取引口座
                .Columns.Get(62).Label = "振込依頼人名" : .Columns.Get(62).Width = 200           '振込依頼人名(FB振込依頼人名or法人名)
                .Columns.Get(63).Label = "FB" & vbCrLf & "振替依頼" : .Columns.Get(63).Width = 70 'FB振込区分
                .Columns.Get(64).Visible = False                                                '縦結合FB振込依頼人コード
                .Columns.Get(65).Label = "引落口座指定" : .Columns.Get(65).Width = 140                    '引落口座指定
                .Columns.Get(66).Label = "引落銀行" & vbCrLf & "ｺｰﾄﾞ" : .Columns.Get(66).Width = 70
                .Columns.Get(67).Label = "引落銀行名" : .Columns.Get(67).Width = 120
                .Columns.Get(68).Label = "引落支店" & vbCrLf & "ｺｰﾄﾞ" : .Columns.Get(68).Width = 70
                .Columns.Get(69).Label = "引落支店名" : .Columns.Get(69).Width = 120
                .Columns.Get(70).Visible = False                                                 'ファクタリング区分(1,2,0 のどれか)
                .Columns.Get(71).Label = "引落口座" & vbCrLf & "種別" : .Columns.Get(71).Width = 70      '引落口座種別
                .Columns.Get(72).Label = "引落口座" & vbCrLf & "番号" : .Columns.Get(72).Width = 70      '引落口座番号
                .Columns.Get(73).Label = "引落口座名義" : .Columns.Get(73).Width = 180                       '引落口座名義
                ' This block changes visibility only; SetSpdCellLock_ByLine still locks or unlocks
                ' these columns per row. Columns 64 and 70 are already hidden above.
                If gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                    '事業所ごとのFB振込ＩＤや FB標準のFB振込依頼人コードを使っている場合は以下の列は表示しない 引落口座指定列は表示しない
                    .Columns.Get(62).Visible = False
                    .Columns.Get(63).Visible = False
                    .Columns.Get(65).Visible = False
                    .Columns.Get(66).Visible = False
                    .Columns.Get(67).Visible = False
                    .Columns.Get(68).Visible = False
                    .Columns.Get(69).Visible = False
                    .Columns.Get(71).Visible = False
                    .Columns.Get(72).Visible = False
                    .Columns.Get(73).Visible = False
                End If
                ' The header spans columns 57 and 58 under one label.
                .ColumnHeader.Cells(0, 57).ColumnSpan = 2
                .Columns.Get(57).Label = "相殺仕入先" : .Columns.Get(57).Width = 110           '相殺仕入先
                .Columns.Get(58).Width = 140        '相殺仕入先
                .Columns.Get(59).Label = "弥生補助" : .Columns.Get(59).Width = 200           '弥生補助科目ｺｰﾄﾞ
                ' Columns 59 to 61 are shown only when the matching accounting-link flag is set,
                ' but they are locked or unlocked per row either way.
                .Columns.Get(59).Visible = m_canUseYayoi                              '弥生連携フラグ
                .Columns.Get(60).Label = "奉行取引先" : .Columns.Get(60).Width = 130           '奉行取引先コード
                .Columns.Get(60).Visible = m_canUseBugyo_i
                .Columns.Get(61).Label = "大蔵大臣補助" : .Columns.Get(61).Width = 100           '大臣識別子
                .Columns.Get(61).Visible = m_canUseDaijin                              '大臣連携フラグ
                .Columns.Get(74).Label = "与信常備終了日" : .Columns.Get(74).Width = 110     '与信予算終了日
                .Columns.Get(75).Label = "与信常備限度額" : .Columns.Get(75).Width = 110     '与信予算限度額
                .Columns.Get(76).Label = "与信臨時終了日" : .Columns.Get(76).Width = 120     '与信臨時予算(追加)終了日
                .Columns.Get(77).Label = "与信臨時限度額" : .Columns.Get(77).Width = 110     '与信臨時予算(追加)限度額
                .Columns.Get(78).Visible = False                                    '----資材見積集計人数----
                .Columns.Get(79).Label = "保証請求区分" : .Columns.Get(79).Width = 100     '保証請求
                .Columns.Get(80).Label = "保証日数" : .Columns.Get(80).Width = 60     '保証日数
                .Columns.Get(81).Visible = False                                    '-----資材見積------
                .Columns.Get(82).Label = "販売単価種類" : .Columns.Get(82).Width = 120      '資材見積単価種類
                .Columns.Get(83).Label = "販売単価掛率" : .Columns.Get(83).Width = 70      '資材見積単価掛率
                .Columns.Get(84).Visible = False                                    '-----資材見積集計人数----
                .Columns.Get(85).Label = "ﾚﾝﾀﾙ単価種類" : .Columns.Get(85).Width = 120    '資材レンタル単価種類
                .Columns.Get(86).Label = "ﾚﾝﾀﾙ単価掛率" : .Columns.Get(86).Width = 70    '資材レンタル単価掛率
                .Columns.Get(87).Visible = False                                    '-----資材見積集計人数----
                .Columns.Get(88).Label = "基本料単価種類" : .Columns.Get(88).Width = 120    '資材基本料単価種類
                .Columns.Get(89).Label = "基本料単価掛率" : .Columns.Get(89).Width = 80    '資材基本料単価掛率
                .Columns.Get(90).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(91).Label = "納品書種類" : .Columns.Get(91).Width = 135         '納品書単位区分
                .Columns.Get(92).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(93).Label = "納品請求書種類" : .Columns.Get(93).Width = 135        '納品請求書単位区分
                .Columns.Get(94).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(95).Label = "引取書種類" : .Columns.Get(95).Width = 135         '引取書単位区分
                .Columns.Get(96).Visible = False                                    '------資材伝票関連項目-----
                .Columns.Get(97).Label = "検収報告書種類" : .Columns.Get(97).Width = 135       '検収報告書単位区分
                .ColumnHeader.Cells(0, 98).ColumnSpan = 2
                .Columns.Get(98).Label = "得意先分類" : .Columns.Get(98).Width = 60        '得意先分類ｺｰﾄﾞ
                .Columns.Get(99).Width = 150        '得意先分類名
                ' One header label spans the five narrow columns 100 to 104.
                .ColumnHeader.Cells(0, 100).ColumnSpan = 5
                .Columns.Get(100).Label = "得意先区分1～5" : .Columns.Get(100).Width = 25       '得意先区分1〜5
                .Columns.Get(101).Width = 25        '得意先区分1〜5
                .Columns.Get(102).Width = 25        '得意先区分1〜5
                .Columns.Get(103).Width = 25        '得意先区分1〜5
                .Columns.Get(104).Width = 25        '得意先区分1〜5
                .Columns.Get(19).Visible = False                                        '検索用フリガナ
                .Columns.Get(20).Label = "使用区分" : .Columns.Get(20).Width = 100           '使用区分
                .Columns.Get(105).Label = "最終請求締切日" : .Columns.Get(105).Width = 200     '最終請求締切日
                .Columns.Get(106).Label = "最終請求確定日" : .Columns.Get(106).Width = 200     '最終請求確定日
                .Columns.Get(107).Label = "登録日時" : .Columns.Get(107).Width = 140         '登録日時
                .Columns.Get(108).Label = "更新日時" : .Columns.Get(108).Width = 140         '更新日時
                .Columns.Get(109).Label = "入力担当者" : .Columns.Get(109).Width = 95        '入力担当区分コード
                .Columns.Get(110).Label = "更新回数" : .Columns.Get(110).Width = 70          '更新回数
                .Columns.Get(111).Visible = False                                       'シーケンス(非表示)(一覧内表示順)

            End With

            '----------------
            'Column Index
            '----------------
            With Me
                ' These indexes must match the layout above. Column 0 is the hidden change flag, 1
                ' is the delete box and 107 is the registration time, which SetSpdCellLock reads
                ' as the literal 107.
                .m_chgCol = 0                          'hidden 変更フラグ
                .m_delCol = 1                          ' 削除チェックボックス
                .m_cdCol = 2
                .m_nmCol = 3
                .m_rmCol = 6
                .m_trkCol = 107                          '登録日時
            End With

            RTN = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names the class
            ' and the method where the error was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            If strMSG <> "" Then
                ' This shows both exception text and any message left by a failed style helper.
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

EXITPROC:
        Return RTN

    End Function

    ''' <summary>
    ''' Sets the edit state for rows PI_FirstRow to PI_LastRow inclusive from the user's rights and
    ''' each row's settings. Returns 0, or -255 with the reason in PO_ErrMsg, which is not shown
    ''' here.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer _
                                  , ByVal PI_LastRow As Integer _
                                  , ByRef PO_ErrMsg As String) As Integer

        Dim colNum As Integer
        Dim intRtn As Integer = -255
        Dim listLock As New List(Of Point)
        Dim listUnlock As New List(Of Point)

        Try

            PO_ErrMsg = ""

            '削除フラグ列ロック
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "" Then
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            ' Whether a row is new is judged only from column 107 (registration time, the m_trkCol
            ' column) of PI_FirstRow. The result is applied to the whole range, so callers should
            ' pass ranges whose rows are either all new or all saved. Add rights cover new rows
            ' and edit rights cover saved ones.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") _
                    Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                ' This broad unlock of columns 2 to the last column must run before the column
                ' locks below and before SetSpdCellLock_ByLine. Each later call overrides the
                ' state it sets on the same cells.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, Editable_NoSkip)
                ' Saved rows keep their code fixed; only new rows may enter one.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                    'ロックする列　コード列
                    Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, UnEditable_Skip)
                End If
                '営業担当者
                colNum = 22
                ' Columns 22, 99, 56 and 58 are the second column under a merged header and are
                ' locked whenever the row is editable.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)
                '得意先分類名
                colNum = 99
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)
                'ロックする列
                colNum = 56
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)

                'ロックする列
                colNum = 58
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum, UnEditable_Skip)
                '最終請求締切日
                colNum = 105
                Dim colNum2 As Integer = 110
                ' One call locks the whole block from column 105 to 110: the last closing and
                ' confirmation dates, registration and update times, input person and update
                ' count.
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, colNum, PI_LastRow, colNum2, UnEditable_Skip)


                ' This runs last so the per-row billing rules take precedence over the blanket
                ' unlock above. On failure intRtn stays -255 and PO_ErrMsg keeps the message set
                ' inside SetSpdCellLock_ByLine.
                If SetSpdCellLock_ByLine(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then
                    GoTo EXITPROC
                End If

            Else
                'すべての列をロック
                Call SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, UnEditable_Skip)
            End If

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and the method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

EXITPROC:
        Return intRtn

    End Function

    ''' <summary>
    ''' Applies the per-row billing, debit and tax rules on top of the state set by SetSpdCellLock.
    ''' Returns 0, or -255 with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function SetSpdCellLock_ByLine(ByVal PI_FirstRow As Integer _
                                         , ByVal PI_LastRow As Integer _
                                         , ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        ' Each Point holds X as the column and Y as the row. The apply loops pass Y first and X
        ' second.
        Dim LockCells As New List(Of Point)
        Dim unLockCells As New List(Of Point)
        Try

            PO_ErrMsg = ""

            ' The range is inclusive. If PI_FirstRow is greater than PI_LastRow, nothing is
            ' collected and the method returns 0.
            For r As Integer = PI_FirstRow To PI_LastRow

                ' Hidden column 25 holds the 'use as billing destination' flag. A value of 0, or
                ' an empty cell (CInt turns Nothing into 0), unlocks the billing code in column
                ' 27. It also locks every billing, tax, account, accounting-link and credit
                ' column. Any other value does the reverse. Text that is not numeric throws, and
                ' the method returns -255.
                If CInt(spdMaster.ActiveSheet.Cells(r, enmCol.OyaFl).Value) = 0 Then
                    unLockCells.Add(New Point(27, r))               '請求先コード
                    LockCells.Add(New Point(33, r))                 '得意先入金グループコード
                    LockCells.Add(New Point(28, r))                 '締日算出方法区分
                    LockCells.Add(New Point(29, r))                 '締日設定形式
                    LockCells.Add(New Point(34, r))                 '月締売掛金回収方法区分
                    LockCells.Add(New Point(35, r))                 'つど売掛金回収方法区分
                    LockCells.Add(New Point(36, r))                 '中間決算売掛金回収方法区分
                    LockCells.Add(New Point(37, r))                 '本決算売掛金回収方法区分
                    LockCells.Add(New Point(38, r))                 '現掛区分
                    LockCells.Add(New Point(39, r))                 '請求書単位区分
                    LockCells.Add(New Point(40, r))                 '消費税単位区分
                    LockCells.Add(New Point(41, r))                 '金額端数区分
                    LockCells.Add(New Point(42, r))                 '消費税在り区分
                    LockCells.Add(New Point(43, r))                 '消費税課税区分
                    LockCells.Add(New Point(44, r))                 '現場別請求時外税区分
                    LockCells.Add(New Point(45, r))                 '現場別請求時外税区分
                    LockCells.Add(New Point(46, r))                 '消費税端数区分
                    LockCells.Add(New Point(47, r))                 '消費税端数区分
                    LockCells.Add(New Point(48, r))                 '現掛区分
                    LockCells.Add(New Point(49, r))                 '現掛区分
                    LockCells.Add(New Point(50, r))                 '得意先種別
                    LockCells.Add(New Point(51, r))                 '得意先種別
                    LockCells.Add(New Point(52, r))                 '手数料請負区分
                    LockCells.Add(New Point(53, r))                 '手数料請負区分
                    LockCells.Add(New Point(54, r))                 '手形サイト区分
                    LockCells.Add(New Point(55, r))                 '取引口座
                    LockCells.Add(New Point(56, r))                 '取引口座
                    LockCells.Add(New Point(57, r))                 '相殺仕入先
                    LockCells.Add(New Point(58, r))                 '相殺仕入先
                    LockCells.Add(New Point(59, r))                 '弥生補助科目ｺｰﾄﾞ
                    LockCells.Add(New Point(60, r))                 '奉行取引先コード
                    LockCells.Add(New Point(61, r))                 '大臣識別子
                    LockCells.Add(New Point(62, r))                 '振込依頼人名
                    ' Column 63 has Locked set directly here, and its SetCellState entry is
                    ' applied later in the loop after the row scan.
                    spdMaster.ActiveSheet.Cells(r, enmCol.JidoHikiYouhi).Locked = True
                    LockCells.Add(New Point(63, r))                 'FB振込区分
                    LockCells.Add(New Point(65, r))                 '引落口座指定
                    LockCells.Add(New Point(66, r))                 '引落銀行ｺｰﾄﾞ
                    LockCells.Add(New Point(67, r))                 '引落銀行名
                    LockCells.Add(New Point(68, r))                 '引落支店ｺｰﾄﾞ
                    LockCells.Add(New Point(69, r))                 '引落支店名
                    LockCells.Add(New Point(70, r))                 'ファクタリング区分
                    LockCells.Add(New Point(71, r))                 '引落口座種別
                    LockCells.Add(New Point(72, r))                 '引落口座番号
                    LockCells.Add(New Point(73, r))                 '引落口座名義
                    LockCells.Add(New Point(74, r))                 '与信予算終了日
                    LockCells.Add(New Point(75, r))                 '与信予算限度額
                    LockCells.Add(New Point(76, r))                 '与信臨時予算(追加)終了日
                    LockCells.Add(New Point(77, r))                 '与信臨時予算(追加)限度額

                Else
                    ' Columns 56 and 58 are not listed in this branch, so they keep the locked
                    ' state that SetSpdCellLock gave them.
                    unLockCells.Add(New Point(33, r))                 '得意先入金グループコード
                    unLockCells.Add(New Point(28, r))                 '締日算出方法区分
                    unLockCells.Add(New Point(29, r))                 '締日設定形式
                    unLockCells.Add(New Point(34, r))                 '月締売掛金回収方法区分
                    unLockCells.Add(New Point(35, r))                 'つど売掛金回収方法区分
                    unLockCells.Add(New Point(36, r))                 '中間決算売掛金回収方法区分
                    unLockCells.Add(New Point(37, r))                 '本決算売掛金回収方法区分
                    unLockCells.Add(New Point(38, r))                 '現掛区分
                    unLockCells.Add(New Point(39, r))                 '請求書単位区分
                    unLockCells.Add(New Point(40, r))                 '消費税単位区分
                    unLockCells.Add(New Point(41, r))                 '金額端数区分
                    unLockCells.Add(New Point(42, r))                 '消費税在り区分
                    unLockCells.Add(New Point(43, r))                 '消費税課税区分
                    ' Columns 44 and 45 are editable only when hidden column 42 shows exactly "0".
                    ' Any other text, including an empty cell, locks them.
                    If spdMaster.ActiveSheet.Cells(r, enmCol.TaxProcFl).Text = CStr(genmTaxProcFl.SeiqSoto) Then
                        unLockCells.Add(New Point(44, r))                 '現場別請求時外税区分
                        unLockCells.Add(New Point(45, r))                 '現場別請求時外税区分
                    Else
                        LockCells.Add(New Point(44, r))                 '現場別請求時外税区分
                        LockCells.Add(New Point(45, r))                 '現場別請求時外税区分
                    End If
                    unLockCells.Add(New Point(46, r))                 '消費税端数区分
                    unLockCells.Add(New Point(47, r))                 '消費税端数区分
                    unLockCells.Add(New Point(48, r))                 '現掛区分
                    unLockCells.Add(New Point(49, r))                 '現掛区分
                    unLockCells.Add(New Point(50, r))                 '得意先種別
                    unLockCells.Add(New Point(51, r))                 '得意先種別
                    unLockCells.Add(New Point(52, r))                 '手数料請負区分
                    unLockCells.Add(New Point(53, r))                 '手数料請負区分
                    unLockCells.Add(New Point(54, r))                 '手形サイト区分
                    unLockCells.Add(New Point(55, r))                 '取引口座
                    unLockCells.Add(New Point(57, r))                 '相殺仕入先
                    unLockCells.Add(New Point(59, r))                 '弥生補助科目ｺｰﾄﾞ
                    unLockCells.Add(New Point(60, r))                 '奉行取引先コード
                    unLockCells.Add(New Point(61, r))                 '大臣識別子
                    unLockCells.Add(New Point(74, r))                 '与信予算終了日
                    unLockCells.Add(New Point(75, r))                 '与信予算限度額
                    unLockCells.Add(New Point(76, r))                 '与信臨時予算(追加)終了日
                    unLockCells.Add(New Point(77, r))                 '与信臨時予算(追加)限度額

                    unLockCells.Add(New Point(62, r))                 '振込依頼人名
                    spdMaster.ActiveSheet.Cells(r, enmCol.JidoHikiYouhi).Locked = False
                    unLockCells.Add(New Point(63, r))                 'FB振込区分
                    '事業所別
                    unLockCells.Add(New Point(65, r))                 '引落口座指定
                    ' The debit bank and account columns 66 to 73 are editable only when hidden
                    ' column 64 is non-zero. When it is zero or empty they stay locked, even
                    ' though column 65 stays editable.
                    If CInt(spdMaster.ActiveSheet.Cells(r, enmCol.JidoHikiKozaFl).Value) = 0 Then
                        '事業所ごとでない場合
                        LockCells.Add(New Point(66, r))                 '引落銀行ｺｰﾄﾞ
                        LockCells.Add(New Point(67, r))                 '引落銀行名
                        LockCells.Add(New Point(68, r))                 '引落支店ｺｰﾄﾞ
                        LockCells.Add(New Point(69, r))                 '引落支店名
                        LockCells.Add(New Point(70, r))                 'ファクタリング区分
                        LockCells.Add(New Point(71, r))                 '引落口座種別
                        LockCells.Add(New Point(72, r))                 '引落口座番号
                        LockCells.Add(New Point(73, r))                 '引落口座名義
                    Else
                        '事業所ごとの場合
                        unLockCells.Add(New Point(66, r))                 '引落銀行ｺｰﾄﾞ
                        unLockCells.Add(New Point(67, r))                 '引落銀行名
                        unLockCells.Add(New Point(68, r))                 '引落支店ｺｰﾄﾞ
                        unLockCells.Add(New Point(69, r))                 '引落支店名
                        unLockCells.Add(New Point(70, r))                 'ファクタリング区分
                        unLockCells.Add(New Point(71, r))                 '引落口座種別
                        unLockCells.Add(New Point(72, r))                 '引落口座番号
                        unLockCells.Add(New Point(73, r))                 '引落口座名義
                    End If
                    LockCells.Add(New Point(27, r))                 '請求先コード

                End If

            Next r

            ' Both lists are applied only after every row has been read. If the loop throws, no
            ' cell in the range is changed by this method and it returns -255. Locks are applied
            ' first and unlocks second, so a cell that ended up in both lists would be left
            ' editable.
            Dim i As Integer
            For i = 0 To LockCells.Count - 1
                Call SetCellState(spdMaster.ActiveSheet, LockCells.Item(i).Y, LockCells.Item(i).X, UnEditable_Skip)

            Next
            For i = 0 To unLockCells.Count - 1
                Call SetCellState(spdMaster.ActiveSheet, unLockCells.Item(i).Y, unLockCells.Item(i).X, Editable_NoSkip)

            Next

            intRtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        End Try

        Return intRtn

    End Function

End Class
