' Fills two spread sheets from the first table of _dataSet. ShowDataHyo walks the table row by
' row, writing each record through AddRowHyo_Meisai. When any of up to three break keys changes
' from the previous row, it writes subtotal blocks through AddRowHyo_Kei, innermost level first.
' Both helpers append LineCount sheet rows per block and share the four accumulators in
' _subtotalGroups: index 0 is the running grand total and 1 to 3 follow the key levels.
' ShowDataGokei instead binds the summary sheet directly to the same table and only styles it.
' Errors travel back as a message string and a negative result, and the two top-level methods show
' any message in a dialog.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

    '=====================================================================
    '　機能：表示データ作成処理
    '　引数：なし
    '　戻値：0:正常終了、－1:異常終了
    '　機能：データDBから取得したデータを表示する為のスプレッドシートにセットする
    '　備考：
    '=====================================================================
    Private Function ShowDataHyo() As Integer
        Dim WW_ErrMsg As String = ""
        Dim WW_tbl As DataTable
        Dim i As Integer
        ' Range of key levels whose subtotals are written on a break; the break loop runs from
        ' WW_keyFrom down to WW_keyTo, and both values are also passed to SetPreKey.
        Dim WW_keyFrom As Integer = 3 '比較元キー
        Dim WW_keyTo As Integer = 1 '比較先キー
        Dim WW_row As DataRow

        ' -255 stays the result on every early exit, error or cancel; only the end of the Try sets
        ' 0, and the helpers' results are tested as below zero.
        ShowDataHyo = -255

        Try
            Const C_INIT_ROWS = 0
            _detailSheet.RowCount = C_INIT_ROWS
            '見出しをセット
            _detailSheet.Columns.Remove(1, _detailSheet.Columns.Count - 2)
            ' Keeps column 0, which holds the data number, and the last column, then inserts at
            ' index 1, so the sheet ends with Hyoji_1.Count + 1 columns; e.g. 10 columns and 5
            ' display items: 8 removed, 4 added, leaving column 0 plus columns 1 to 5.
            _detailSheet.Columns.Add(1, MDL_LU01_Main.m_Joken.Hyoji_1.Count - 1)

            ' One header row per sheet row of a record; the second header row is only filled when
            ' LineCount is 2, and it then reads Hyoji_2 at the same index as Hyoji_1.
            _detailSheet.ColumnHeader.Rows.Count = MDL_LU01_Main.m_Joken.LineCount
            For i = 0 To MDL_LU01_Main.m_Joken.LineCount - 1
                _detailSheet.ColumnHeader.Rows(i).Height = 21
            Next

            '抽出時点の列を表示
            For i = 0 To MDL_LU01_Main.m_Joken.Hyoji_1.Count - 1
                _detailSheet.Columns(i + 1).Width = MDL_LU01_Main.m_Joken.Hyoji_1(i).cellWidth

                '一行目ヘッダーセット（必ずセット）
                _detailSheet.ColumnHeader.Cells(0, i + 1).Text = MDL_LU01_Main.m_Joken.Hyoji_1(i).JpnNm

                If MDL_LU01_Main.m_Joken.LineCount = 2 Then
                    '二行目ヘッダーセットされている場合
                    If _detailSheet.Columns(i + 1).Width < MDL_LU01_Main.m_Joken.Hyoji_2(i).cellWidth Then
                        ' The column takes the wider of the two header widths so both lines of a
                        ' record fit.
                        _detailSheet.Columns(i + 1).Width = MDL_LU01_Main.m_Joken.Hyoji_2(i).cellWidth
                    End If
                    _detailSheet.ColumnHeader.Cells(1, i + 1).Text = MDL_LU01_Main.m_Joken.Hyoji_2(i).JpnNm
                End If
            Next

            '一行表示の場合のみ自動ソートを許可
            If MDL_LU01_Main.m_Joken.LineCount = 1 Then
                ' Each record spans LineCount sheet rows, so sorting is only enabled for the
                ' single-line layout, where a sorted row is a whole record.
                _detailSheet.Columns(0, _detailSheet.Columns.Count - 1).AllowAutoSort = True
            Else
                _detailSheet.Columns(0, _detailSheet.Columns.Count - 1).AllowAutoSort = False
            End If

            ' Index 0 collects the grand total and is never reset inside the row loop; indices 1
            ' to 3 are reset after their subtotal block is written.
            _subtotalGroups(0).Initialize()
            _subtotalGroups(1).Initialize()
            _subtotalGroups(2).Initialize()
            _subtotalGroups(3).Initialize()

            WW_tbl = _dataSet.Tables(0)

            'ブレイクキーの保存
            WW_row = WW_tbl.Rows(0)
            ' Rows(0) needs at least one row; an empty table throws here and the Catch turns it
            ' into the dialog message. The first row goes to SetPreKey with the initial range 3 to
            ' 1 before any break test runs.
            If SetPreKey(WW_row, WW_ErrMsg, WW_keyFrom, WW_keyTo) < 0 Then
                GoTo ExitPara
            End If

            'スプレッドに明細表示
            For i = 0 To WW_tbl.Rows.Count - 1
                'ブレイク判定
                '先頭行はブレイク判定なし。
                If i = 0 Then
                    ' The first row cannot end a group, so it is written and jumps straight to
                    ' NextData, skipping key reading and the break test.
                    WW_row = WW_tbl.Rows(i)
                    If AddRowHyo_Meisai(WW_row, WW_ErrMsg) < 0 Then
                        GoTo ExitPara
                    End If
                    GoTo NextData
                End If

                'ブレイクキーの編集
                '読み込み行のキーエンティティ取得
                For iKey = 1 To 3
                    If MDL_LU01_Main.m_Joken.ColNm_Key(iKey) <> "" Then
                        ' Only configured key levels are read; an unconfigured level keeps
                        ' whatever m_curKey already held.
                        m_curKey(iKey) = Trim(WW_tbl.Rows(i).Item(MDL_LU01_Main.m_Joken.ColNm_Key(iKey)))
                    End If
                Next

                'ブレイク判定
                If (m_preKey(1) = m_curKey(1) And _
                (MDL_LU01_Main.m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) And _
                (MDL_LU01_Main.m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) = False Then
                    'ブレイク
                    If m_preKey(1) = m_curKey(1) And _
                    (MDL_LU01_Main.m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                        ' A break is any row whose keys differ from the previous ones. The test
                        ' also requires keys 2 and 3 to be configured, so a layout without key 3
                        ' counts every row as a break; this has no visible effect because
                        ' AddRowHyo_Kei writes nothing for an unconfigured level and only that
                        ' level's unused totals are reset. In this branch keys 1 and 2 match, so
                        ' only key 3 changed.
                        WW_keyFrom = 3 : WW_keyTo = 3
                    ElseIf (m_preKey(1) = m_curKey(1)) Then
                        ' Key 1 matches but key 2 differs or is not configured: close level 3,
                        ' then level 2.
                        WW_keyFrom = 3 : WW_keyTo = 2
                    Else
                        ' Key 1 changed: close all three levels.
                        WW_keyFrom = 3 : WW_keyTo = 1
                    End If

                    ' Walks down from the innermost level so nested subtotals appear before their
                    ' parent, e.g. the range 3 to 1 writes the level-3, level-2 and then level-1
                    ' blocks.
                    For iKey = WW_keyFrom To WW_keyTo Step -1
                        If AddRowHyo_Kei(iKey, WW_ErrMsg) < 0 Then
                            GoTo ExitPara
                        End If
                        ' Reset after writing so the next group at this level starts from zero;
                        ' group 0 is untouched, so the grand total keeps accumulating.
                        _subtotalGroups(iKey).Initialize()
                    Next
                End If

                ' The current row is written after any subtotal blocks, so it opens the new group
                ' below them.
                WW_row = WW_tbl.Rows(i)
                If AddRowHyo_Meisai(WW_row, WW_ErrMsg) < 0 Then
                    GoTo ExitPara
                End If
NextData:
                ' Both paths meet here: the row just written and the chosen key range go to
                ' SetPreKey before the next comparison.
                WW_row = WW_tbl.Rows(i)
                If SetPreKey(WW_row, WW_ErrMsg, WW_keyFrom, WW_keyTo) < 0 Then
                    GoTo ExitPara
                End If

                'プログレスバーカウント＆キャンセルチェック
                MDL_LU01_Main.m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and register a Cancel click while this
                ' loop holds the UI thread.
                Application.DoEvents()
                If MDL_LU01_Main.m_frmSyori.CancelClicked = True Then
                    ' Cancelling leaves the result at -255; the message is shown by the Finally
                    ' block.
                    WW_ErrMsg = "処理を中止しました。"
                    GoTo ExitPara
                End If
            Next

            '最後に小計・合計を出力
            For iKey = 3 To 0 Step -1
                ' After the last row every open group is closed: levels 3 to 1, then level 0 for
                ' the grand total. Each call skips levels that are switched off.
                If AddRowHyo_Kei(iKey, WW_ErrMsg) < 0 Then
                    GoTo ExitPara
                End If
            Next

            If MDL_LU01_Main.m_Joken.GokeiOn(0) Then
                ' The grand total is the last block written and spans LineCount rows, so freezing
                ' that many trailing rows keeps it visible while scrolling.
                _detailSheet.FrozenTrailingRowCount = MDL_LU01_Main.m_Joken.LineCount
            Else
                _detailSheet.FrozenTrailingRowCount = 0
            End If

            ShowDataHyo = 0

ExitPara:
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and the
            ' method where the exception was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                       sf.GetMethod.ReflectedType.ToString & vbNewLine &
                       sf.GetMethod.Name
        Finally
            ' Also shows messages passed back by the helpers through WW_ErrMsg, not just those set
            ' here.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '=====================================================================
    '　機能：表示データメイン行出力処理
    '　引数：PI_row: 出力行情報
    '　戻値：0:正常終了、－1:異常終了
    '　機能：対象データ１行分のデータを明細行として出力する
    '　備考：
    '=====================================================================
    Private Function AddRowHyo_Meisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim WW_cell As CellDefinitions.CellDef
        Dim WW_col As Integer
        Dim WW_row As Integer
        Dim WW_writeTop As Integer
        ' Sum of the KIN and KIHON_KIN values that the layout shows for this row; it feeds
        ' HyojiKin, the amount printed after 合計額 on subtotal rows.
        Dim WW_KihonKin As Decimal = 0

        AddRowHyo_Meisai = -255

        Try
            PO_ErrMsg = ""

            ' The new record starts at the current end of the sheet; every position below is an
            ' offset from this row.
            WW_writeTop = _detailSheet.RowCount

            'データが出力されるセルに初期スタイルを適用する
            _detailSheet.RowCount = _detailSheet.RowCount + MDL_LU01_Main.m_Joken.LineCount
            ' Every cell of the new block gets the plain text style first; individual cells are
            ' restyled below.
            _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            'データセット
            For i = 0 To m_cellList.Count - 1
                WW_cell = m_cellList(i)
                If WW_cell.fieldNm <> "" Then

                    ' If the layout shows both fields, both are added, e.g. KIN 1000 and KIHON_KIN
                    ' 800 give 1800.
                    If WW_cell.fieldNm = "KIN" OrElse WW_cell.fieldNm = "KIHON_KIN" Then
                        WW_KihonKin = WW_KihonKin + CDec(PI_row(WW_cell.fieldNm))
                    End If

                    ' Layout positions are zero-based within a record. X is shifted by one because
                    ' sheet column 0 holds the data number, and Y picks the line within the
                    ' LineCount rows.
                    WW_col = WW_cell.pt.X + 1
                    WW_row = WW_writeTop + WW_cell.pt.Y

                    'スタイル適用
                    Select Case WW_cell.cellType
                        ' Cell types outside these five keep the plain text style applied above.
                        Case CellDefinitions.enmCellType.RightTxt
                            _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_TEXT_RIGHT
                        Case CellDefinitions.enmCellType.CenterTxt
                            _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_TEXT_CNTER
                        Case CellDefinitions.enmCellType.Kin
                            _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        Case CellDefinitions.enmCellType.Tnk
                            _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_TANKA
                        Case CellDefinitions.enmCellType.Sur
                            _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_SUR
                    End Select

                    Select Case WW_cell.format
                        Case CellDefinitions.enmOutFormat.day
                            _detailSheet.Cells(WW_row, WW_col).Text = _
                                Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(WW_cell.fieldNm))))

                        Case CellDefinitions.enmOutFormat.ym
                            ' Needs at least six characters; e.g. "123456" becomes "1234年56月". A
                            ' shorter value throws and ends the method with an error message.
                            _detailSheet.Cells(WW_row, WW_col).Text = _
                                CStr(PI_row(WW_cell.fieldNm)).Substring(0, 4) & "年" & _
                                CStr(PI_row(WW_cell.fieldNm)).Substring(4, 2) & "月"
                        Case Else
                            ' SEIQ_KIKAN is not read from the row itself. It is built from
                            ' KIKAN_FROM and KIKAN_TO, and stays blank when KIKAN_FROM is blank
                            ' after trimming.
                            If WW_cell.fieldNm = "SEIQ_KIKAN" Then
                                If CStr(PI_row("KIKAN_FROM")).Trim = "" Then
                                    _detailSheet.Cells(WW_row, WW_col).Value = ""
                                Else
                                    _detailSheet.Cells(WW_row, WW_col).Value =
                                    Com06.Com06_DayFmt(CStr(PI_row("KIKAN_FROM"))) & "～" & Com06.Com06_DayFmt(CStr(PI_row("KIKAN_TO")))
                                End If
                            Else
                                ' Other fields are copied as raw values, so the cell style decides
                                ' how they display.
                                _detailSheet.Cells(WW_row, WW_col).Value = PI_row(WW_cell.fieldNm)
                            End If
                    End Select
                End If

            Next

            '合計
            For i = 0 To 3
                ' Each detail row adds to all four groups at once, so every level sees the same
                ' amounts. These columns are read whether or not the layout shows them, so the
                ' table must contain them.
                _subtotalGroups(i).Sur += CDec(PI_row("SUR"))
                _subtotalGroups(i).Kin += CDec(PI_row("KIN"))
                _subtotalGroups(i).Genka += CDec(PI_row("GENKA"))
                _subtotalGroups(i).KihonKin += CDec(PI_row("KIHON_KIN"))
                _subtotalGroups(i).KihonGenka += CDec(PI_row("KIHON_GENKA"))
                _subtotalGroups(i).HyojiKin += WW_KihonKin
                _subtotalGroups(i).Arari += CDec(PI_row("ARARI"))
                ' MIKESI_KIN is only read when NeedKesiSyukei is set.
                If MDL_LU01_Main.m_Joken.NeedKesiSyukei Then
                    _subtotalGroups(i).MikesiKin += CDec(PI_row("MIKESI_KIN"))
                End If
            Next

            '罫線設定
            If SpdWriteKeisen(False, WW_writeTop, 0, MDL_LU01_Main.m_Joken.LineCount,
                              _detailSheet.ColumnCount, True, False, False, False) < 0 Then
                ' On a border failure the result stays -255 and the caller stops.
                Exit Try
            End If

            '背景色反転
            If _detailSheet.RowCount > MDL_LU01_Main.m_Joken.LineCount Then
                ' Column 0 is only filled on detail rows, so a non-empty value means the row above
                ' belongs to a record, and its column-1 colour decides the stripe. The first
                ' record, or a record right after a subtotal block, keeps the default colour.
                If _detailSheet.Cells(WW_writeTop - 1, 0).Text <> "" Then
                    If _detailSheet.Cells(WW_writeTop - 1, 1).BackColor = FK01.gcolorLightBlue Then
                    Else
                        ' The previous record was plain, so this one is shaded; column 0 is left
                        ' unshaded.
                        _detailSheet.Cells(WW_writeTop, 1, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).BackColor = FK01.gcolorLightBlue
                    End If
                End If
            End If
            For i = 0 To MDL_LU01_Main.m_Joken.LineCount - 1
                ' The data number is repeated on every line of the record, which the stripe check
                ' for the next record relies on.
                _detailSheet.Cells(WW_writeTop + i, 0).Text = PI_row("DATA_NO")
            Next

            AddRowHyo_Meisai = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                       sf.GetMethod.ReflectedType.ToString & vbNewLine &
                       sf.GetMethod.Name
        End Try
    End Function

    '=====================================================================
    '　機能：表示データ小計行出力処理
    '　引数：PI_KeyNo  ： キー階層番号
    '　戻値：0:正常終了、－1:異常終了
    '　機能：指定されたキー階層の小計行（合計行）を出力する
    '　備考：
    '=====================================================================
    Private Function AddRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim WW_cell As CellDefinitions.CellDef
        Dim WW_col As Integer
        Dim WW_row As Integer
        Dim WW_writeTop As Integer
        Dim WW_HyojiKei As Boolean = False

        AddRowHyo_Kei = -255

        Try
            PO_ErrMsg = ""

            ' Level 0 depends only on GokeiOn(0), while levels 1 to 3 also need a key column
            ' configured. A skipped level returns 0 so callers carry on.
            If PI_KeyNo = 0 Then
                If MDL_LU01_Main.m_Joken.GokeiOn(PI_KeyNo) = False Then
                    AddRowHyo_Kei = 0 : Exit Try
                End If
            Else
                If MDL_LU01_Main.m_Joken.GokeiOn(PI_KeyNo) = False Or _
                MDL_LU01_Main.m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    AddRowHyo_Kei = 0 : Exit Try
                End If
            End If

            ' The subtotal block is appended like a record: LineCount rows, given the plain style
            ' first.
            WW_writeTop = _detailSheet.RowCount

            'データが出力されるセルに初期スタイルを適用する
            _detailSheet.RowCount = _detailSheet.RowCount + MDL_LU01_Main.m_Joken.LineCount
            _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            'データセット
            For i = 0 To m_cellList.Count - 1
                WW_cell = m_cellList(i)

                WW_col = WW_cell.pt.X + 1
                WW_row = WW_writeTop + WW_cell.pt.Y

                ' Only total fields are filled; every other layout cell in the block stays empty.
                Select Case WW_cell.fieldNm
                    Case "SUR" 'SUR（数量）
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_SUR
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).Sur
                    Case "KIN" '金額
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).Kin
                        ' WW_HyojiKei turns on when KIN, KIHON_KIN or KIHON_GENKA is in the
                        ' layout, and it decides whether the 合計額 cell is written.
                        WW_HyojiKei = True
                    Case "GENKA" '原価
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).Genka
                    Case "KIHON_KIN" '基本金額
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).KihonKin
                        WW_HyojiKei = True
                    Case "KIHON_GENKA" '基本原価
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).KihonGenka
                        WW_HyojiKei = True
                    Case "ARARI" '粗利
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).Arari
                    Case "MIKESI_KIN" '未消し金額
                        _detailSheet.Cells(WW_row, WW_col).StyleName = C_STYLENAME_CURRENCY
                        _detailSheet.Cells(WW_row, WW_col).Value = _subtotalGroups(PI_KeyNo).MikesiKin
                End Select
            Next

            ' The label goes on the last line of the block, spanning columns 1 to 3, and
            ' overwrites any total placed there. The indent is one full-width space per level,
            ' e.g. level 2 gives two spaces before m_keyNm(2) and " 計", and level 0 has none.
            _detailSheet.Cells(WW_writeTop + (MDL_LU01_Main.m_Joken.LineCount - 1), 1).ColumnSpan = 3
            _detailSheet.Cells(WW_writeTop + (MDL_LU01_Main.m_Joken.LineCount - 1), 1).Value = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"

            If WW_HyojiKei = True Then
                _detailSheet.Cells(WW_writeTop + (MDL_LU01_Main.m_Joken.LineCount - 1), 4).ColumnSpan = 2
                _detailSheet.Cells(WW_writeTop + (MDL_LU01_Main.m_Joken.LineCount - 1), 4).StyleName = C_STYLENAME_TEXT_RIGHT
                _detailSheet.Cells(WW_writeTop + (MDL_LU01_Main.m_Joken.LineCount - 1), 4).Value =
                    "合計額　" & _subtotalGroups(PI_KeyNo).HyojiKin.ToString("#,##0")
            End If

            '罫線設定
            If SpdWriteKeisen(True, WW_writeTop, 0, MDL_LU01_Main.m_Joken.LineCount,
                              _detailSheet.ColumnCount, True, False, False, False) < 0 Then
                Exit Try
            End If

            ' Colours mark the level: levels 1 to 3 share a lavender background with blue, green
            ' or firebrick text, and level 0 uses the grand-total colours also used for the
            ' summary sheet's footer.
            Select Case PI_KeyNo
                Case 1
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).ForeColor = Color.Blue
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case 2
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).ForeColor = Color.Green
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case 3
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).ForeColor = Color.Firebrick
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case Else
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    _detailSheet.Cells(WW_writeTop, 0, _detailSheet.RowCount - 1, _detailSheet.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
            End Select


            AddRowHyo_Kei = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                       sf.GetMethod.ReflectedType.ToString & vbNewLine &
                       sf.GetMethod.Name
        End Try
    End Function

    '=====================================================================
    '　機能：表示データ作成処理
    '　引数：なし
    '　戻値：0:正常終了、－1:異常終了
    '　機能：読み取ったデータをスプレッドに表示する
    '　備考：
    '=====================================================================
    Private Function ShowDataGokei() As Integer
        Dim WW_ErrMsg As String = ""
        Dim WW_tbl As DataTable

        ShowDataGokei = -255

        Try
            ' Clears the sheet and the grand-total group; group 0 is not read again in this
            ' method.
            m_shtSum.RowCount = 0
            _subtotalGroups(0).Initialize()

            WW_tbl = _dataSet.Tables(0)
            ' The sheet is bound to the table, so its rows come from the binding. The layout below
            ' assumes the table's columns in enmGokei order.
            m_shtSum.DataSource = _dataSet.Tables(0)

            m_shtSum.ColumnHeader.Rows(0).Height = 21

            ' Key 1 is always shown. Keys 2 and 3 are shown with their Cd and Rm columns only when
            ' configured; both branches set Visible, so an earlier call's setting is always
            ' replaced.
            m_shtSum.ColumnHeader.Cells(0, enmGokei.Key1Cd).Text = MDL_LU01_Main.m_Joken.Key(1)
            If MDL_LU01_Main.m_Joken.Key(2) = "" Then
                m_shtSum.Columns(enmGokei.Key2Cd).Visible = False
                m_shtSum.Columns(enmGokei.Key2Rm).Visible = False
            Else
                m_shtSum.Columns(enmGokei.Key2Cd).Visible = True
                m_shtSum.Columns(enmGokei.Key2Rm).Visible = True
                m_shtSum.ColumnHeader.Cells(0, enmGokei.Key2Cd).Text = MDL_LU01_Main.m_Joken.Key(2)
            End If
            If MDL_LU01_Main.m_Joken.Key(3) = "" Then
                m_shtSum.Columns(enmGokei.Key3Cd).Visible = False
                m_shtSum.Columns(enmGokei.Key3Rm).Visible = False
            Else
                m_shtSum.Columns(enmGokei.Key3Cd).Visible = True
                m_shtSum.Columns(enmGokei.Key3Rm).Visible = True
                m_shtSum.ColumnHeader.Cells(0, enmGokei.Key3Cd).Text = MDL_LU01_Main.m_Joken.Key(3)
            End If

            For i = 1 To 6
                ' Columns 1 to 6 are sized to their content, then the numeric columns get fixed
                ' widths.
                m_shtSum.Columns(i).Width = m_shtSum.Columns(i).GetPreferredWidth()
            Next
            m_shtSum.Columns(enmGokei.Sur).Width = 50
            ' A column range sets every column from NormalKin through Kin, relying on their order
            ' in enmGokei.
            m_shtSum.Columns(enmGokei.NormalKin, enmGokei.Kin).Width = 95
            m_shtSum.Columns(enmGokei.Genka).Width = 95
            m_shtSum.Columns(enmGokei.Arari).Width = 95
            m_shtSum.Columns(enmGokei.ArariRitu).Width = 60

            'セルのスタイルを一括設定
            m_shtSum.Cells(0, enmGokei.Key1Cd, m_shtSum.RowCount - 1, enmGokei.Key3Rm).StyleName = C_STYLENAME_TEXT
            ' Style ranges run to RowCount - 1 of the bound data; the currency range NormalKin
            ' through Arari covers every column between them in enmGokei order.
            m_shtSum.Cells(0, enmGokei.ArariRitu, m_shtSum.RowCount - 1, enmGokei.ArariRitu).StyleName = C_STYLENAME_TEXT_RIGHT
            m_shtSum.Cells(0, enmGokei.Sur, m_shtSum.RowCount - 1, enmGokei.Sur).StyleName = C_STYLENAME_SUR
            m_shtSum.Cells(0, enmGokei.NormalKin, m_shtSum.RowCount - 1, enmGokei.Arari).StyleName = C_STYLENAME_CURRENCY

            For i = 0 To m_shtSum.RowCount - 1
                ' Rows whose KeyKeiFl is 1 are shaded across the full width.
                If CInt(m_shtSum.Cells(i, enmGokei.KeyKeiFl).Value) = 1 Then m_shtSum.Cells(i, 0, i, m_shtSum.ColumnCount - 1).BackColor = FK01.gcolorLightBlue

                'プログレスバーカウント＆キャンセルチェック
                MDL_LU01_Main.m_frmSyori.CountUp(1)
                Application.DoEvents()
                If MDL_LU01_Main.m_frmSyori.CancelClicked = True Then
                    WW_ErrMsg = "処理を中止しました。"
                    GoTo ExitPara
                End If
            Next

            ' The last bound row is pinned at the bottom and given the grand-total colours, so the
            ' table's final row is treated as the grand total.
            m_shtSum.FrozenTrailingRowCount = 1
            'フッター処理
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

            ShowDataGokei = 0

ExitPara:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                       sf.GetMethod.ReflectedType.ToString & vbNewLine &
                       sf.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
End Class
