' Builds an Excel sales detail report through the XlsxReport1 component: PrintDataGokei opens the
' template, prints the page header, walks the sorted rows of the first table in _dataSet and hands
' each row, with flags for a change in KEY1_CD or KEY2_CD, to a summary-row printer.
' PrintRowHyo_Meisai writes one detail block and adds its amounts to the four _subtotalGroups
' entries, and PrintRowHyo_Kei later prints one of those accumulated totals as a labelled line.
' Both use PrintRowHyo_Keisen to box the block and then advance m_xlsOutRowCount, the shared count
' of sheet rows used on the current page. KaiPageGoukei starts a new page and resets that count
' once the page is full. Every printer returns 0 on success and -255 on any failure.
Imports System.Text
Imports AdvanceSoftware.VBReport

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

#Region " Wordレポート関連 "

#Region "メインレポート／ヘッダ／行処理"

    ''' <summary>
    ''' 明細行をレポートへ出力
    ''' </summary>
    ''' <param name="PI_row">明細データ</param>
    ''' <param name="PI_Key1First">【KEY1】が先頭件なのか？</param>
    ''' <param name="PI_ForExcel">エクセル向け印字の場合はTrue</param>
    ''' <returns>0=正常　それ以外=エラー</returns>
    Private Function PrintRowHyo_Meisai(ByRef PI_row As DataRow,
                             ByVal PI_Key1First As Boolean,
                             ByVal PI_ForExcel As Boolean) As Integer
        Dim sErr As String = ""
        Dim cell As CellDefinitions.CellDef
        Dim X_Hensyu As Integer
        Dim Y As Integer

        ' Sum of the KIN and KIHON_KIN values of this row. It is taken only for cells in the
        ' layout, so a row whose layout holds neither adds 0 to HyojiKin.
        Dim myKin As Decimal = Nothing

        Dim ret As Integer = -255

        Try
            With XlsxReport1
                Dim i As Integer

                'エクセルの場合は毎行の始まりで呼び出し
                If m_Joken.KaiPage And PI_Key1First Then
                    KaiPageHyo(True, PI_ForExcel)
                Else
                    KaiPageHyo(False, PI_ForExcel)
                End If

                For i = 0 To m_cellList.Count - 1
                    cell = m_cellList(i)
                    ' If both KIN and KIHON_KIN are laid out, both amounts go into myKin. For
                    ' example, 1000 and 800 add 1800.
                    If cell.fieldNm = "KIN" OrElse cell.fieldNm = "KIHON_KIN" Then
                        myKin += CDec(PI_row(cell.fieldNm))
                    End If
                    ' エクセル向けに座標変換
                    X_Hensyu = cell.pt.X
                    ' pt.Y is the line within a block that can span more than one sheet row, so
                    ' adding it to the running row count gives the target row.
                    Y = m_xlsOutRowCount + cell.pt.Y

                    Select Case cell.cellType
                        Case CellDefinitions.enmCellType.LeftTxt
                            .Cell("**項目", X_Hensyu, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHLeft
                        Case CellDefinitions.enmCellType.RightTxt
                            .Cell("**項目", X_Hensyu, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                        Case CellDefinitions.enmCellType.CenterTxt
                            .Cell("**項目", X_Hensyu, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHCenter
                        Case CellDefinitions.enmCellType.Kin
                            .Cell("**項目", X_Hensyu, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                            .Cell("**項目", X_Hensyu, Y).Attr.Format = "#,##0"
                        Case CellDefinitions.enmCellType.Tnk
                            .Cell("**項目", X_Hensyu, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                            .Cell("**項目", X_Hensyu, Y).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                        Case CellDefinitions.enmCellType.Sur
                            .Cell("**項目", X_Hensyu, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                            .Cell("**項目", X_Hensyu, Y).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    End Select

                    '20141027追加　複数印字で想定桁数を超すとレイアウトが崩れてしまうので複数行印字する場合はEck折り返し設定
                    If (cell.pt.Y = 1 AndAlso cell.pt.X = m_Joken.Hyoji_1.Count - 1) OrElse
                        (cell.pt.Y = 2 AndAlso cell.pt.X = m_Joken.Hyoji_2.Count - 1) Then
                        .Cell("**項目", X_Hensyu, Y).Attr.WrapText = True
                    End If

                    ' Cells with no field name get only alignment and format, and no value.
                    If cell.fieldNm <> "" Then

                        Select Case cell.format
                            Case CellDefinitions.enmOutFormat.day      '年月日
                                .Cell("**項目", X_Hensyu, Y).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(cell.fieldNm))))
                            Case CellDefinitions.enmOutFormat.ym       '年月
                                ' The value is expected to be yyyyMM, so 201410 prints as
                                ' 2014年10月. Anything shorter than six characters throws, which
                                ' ends up in the Catch.
                                .Cell("**項目", X_Hensyu, Y).Value = CStr(PI_row(cell.fieldNm)).Substring(0, 4) & "年" & CStr(PI_row(cell.fieldNm)).Substring(4, 2) & "月"
                            Case Else

                                ' SEIQ_KIKAN has no value of its own. It is built from KIKAN_FROM
                                ' and KIKAN_TO as "from～to", with each date passed through
                                ' Com06_DayFmt.
                                If cell.fieldNm = "SEIQ_KIKAN" Then
                                    If CStr(PI_row("KIKAN_FROM")).Trim = "" Then
                                        'FROMがブランクなら積集合なので全てのレコードがブランク
                                        .Cell("**項目", X_Hensyu, Y).Value = ""
                                    Else
                                        .Cell("**項目", X_Hensyu, Y).Value = Com06.Com06_DayFmt(CStr(PI_row("KIKAN_FROM"))) & "～" & Com06.Com06_DayFmt(CStr(PI_row("KIKAN_TO")))
                                    End If
                                ElseIf cell.cellType = CellDefinitions.enmCellType.LeftTxt OrElse cell.cellType = CellDefinitions.enmCellType.RightTxt OrElse cell.cellType = CellDefinitions.enmCellType.CenterTxt Then
                                    ' Text values have line breaks turned into spaces and are
                                    ' trimmed, so a multi-line note prints on one line.
                                    If Not (CStr(PI_row(cell.fieldNm)) = "") Then
                                        .Cell("**項目", X_Hensyu, Y).Value = Replace(CStr(PI_row(cell.fieldNm)), vbNewLine, " ").Trim
                                    Else
                                        .Cell("**項目", X_Hensyu, Y).Value = Replace(CStr(PI_row(cell.fieldNm)), vbNewLine, " ")
                                    End If
                                Else
                                    'KIN型、TNK型、SUR型
                                    '非数なら何もなし
                                    If IsNumeric(PI_row(cell.fieldNm)) Then
                                        .Cell("**項目", X_Hensyu, Y).Value = CDec(PI_row(cell.fieldNm))
                                    End If
                                End If
                        End Select
                    End If
                Next

                ' The row is added to all four groups at once. Index 0 is the grand total and 1 to
                ' 3 are the sort keys, so each group must be cleared separately when its key
                ' breaks, or it keeps the earlier amounts.
                For i = 0 To 3
                    With _subtotalGroups(i)
                        ' CDec fails on a DBNull field, so every one of these columns must hold a
                        ' number. MIKESI_KIN must be numeric only when NeedKesiSyukei is set.
                        .Sur += CDec(PI_row("SUR"))
                        .Kin += CDec(PI_row("KIN"))
                        .Genka += CDec(PI_row("GENKA"))
                        .KihonKin += CDec(PI_row("KIHON_KIN"))
                        .KihonGenka += CDec(PI_row("KIHON_GENKA"))
                        '表示金額
                        .HyojiKin += myKin
                        .Arari += CDec(PI_row("ARARI"))
                        If m_Joken.NeedKesiSyukei Then
                            .MikesiKin += CDec(PI_row("MIKESI_KIN"))
                        End If
                    End With
                Next

                ' The border is drawn before the row counter advances, because PrintRowHyo_Keisen
                ' works out its rows from the current m_xlsOutRowCount.
                If PrintRowHyo_Keisen() < 0 Then
                    GoTo Exit_Proc
                End If


                m_xlsOutRowCount += m_Joken.LineCount

            End With
            ret = 0
' Reached after success, or by GoTo when ruling failed, in which case ret is still -255.
Exit_Proc:
        Catch ex As Exception

            Dim st As New StackTrace()            '呼び出し元メソッドを特定
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            ' Frame 0 of a stack trace created here is this function, so the message shows the
            ' exception text followed by this form's type and this method's name.
            sErr = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Prints the total line for group PI_KeyNo: 0 is the grand total and 1 to 3 are the sort keys.
    ''' Only summable fields get values, and a label and a display total are added in columns B and
    ''' E. Unlike the detail printer, errors are passed back through PO_ErrMsg rather than shown.
    ''' Returns 0 both when it prints and when the group is turned off.
    ''' </summary>
    Private Function PrintRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim c As CellDefinitions.CellDef
        Dim X As Integer
        Dim Y As Integer

        Dim ret As Integer = -255

        Dim KinFlg As Boolean = False

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                '紐付く項目がブランクの場合のスルー
                If Not PI_KeyNo = 0 Then
                    ' A key-level total is skipped when its total is turned off or no column is
                    ' bound to that key. The grand total depends only on GokeiOn(0).
                    If Not m_Joken.GokeiOn(PI_KeyNo) Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                        ret = 0
                        GoTo Exit_Proc
                    End If
                Else
                    '総計の場合、明細の数量を印字して終わり
                    If Not m_Joken.GokeiOn(PI_KeyNo) Then
                        ret = 0
                        GoTo Exit_Proc
                    End If
                End If

                KaiPageHyo(False, False)

                For i As Integer = 0 To m_cellList.Count - 1
                    c = m_cellList(i)
                    ' Text columns are left blank on a total line. Only these seven amount and
                    ' quantity fields receive the accumulated values from the group.
                    If c.fieldNm = "SUR" Or
                        c.fieldNm = "GENKA" Or
                        c.fieldNm = "KIN" Or
                        c.fieldNm = "ARARI" Or
                        c.fieldNm = "KIHON_KIN" Or
                        c.fieldNm = "KIHON_GENKA" Or
                        c.fieldNm = "MIKESI_KIN" Then

                        ' エクセル向けに座標変換
                        X = c.pt.X
                        Y = m_xlsOutRowCount + c.pt.Y

                        Select Case c.fieldNm
                            Case "SUR"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = FK01.gstrFmtSurSyosuDisp
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).Sur
                            Case "GENKA"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = "#,##0"
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).Genka
                            Case "KIN"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = "#,##0"
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).Kin
                                ' KinFlg marks that the layout contains an amount field, so the
                                ' combined HyojiKin figure is also printed in column E.
                                KinFlg = True
                            Case "KIHON_KIN"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = "#,##0"
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).KihonKin
                                KinFlg = True
                            Case "KIHON_GENKA"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = "#,##0"
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).KihonGenka
                                KinFlg = True
                            Case "ARARI"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = "#,##0"
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).Arari
                            Case "MIKESI_KIN"
                                .Cell("**項目", X, Y).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                                .Cell("**項目", X, Y).Attr.Format = "#,##0"
                                .Cell("**項目", X, Y).Value = _subtotalGroups(PI_KeyNo).MikesiKin

                        End Select
                    End If
                Next

                ' Last sheet row of the current block, using the same 1-based row as the A1
                ' addresses below. For example, with DataStartLine 5, 10 rows used and LineCount
                ' 2, the row is 16.
                Dim keiLine As Integer = m_Joken.DataStartLine + m_xlsOutRowCount + (m_Joken.LineCount - 1)

                ' The label is indented by one full-width space per key level. For example,
                ' PI_KeyNo 2 gives two spaces, then the key name, then " 計".
                .Cell("B" & keiLine).Value = New String("　"c, PI_KeyNo) + m_keyNm(PI_KeyNo) + " 計"
                .Cell("B" & keiLine & ":D" & keiLine).Attr.MergeCells = True
                .Pos(1, keiLine - 1, m_Joken.Hyoji_1.Count + 1, keiLine - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.xlBold
                If KinFlg Then
                    '0630追加
                    .Cell("E" & keiLine).Value = "合計額　" + _subtotalGroups(PI_KeyNo).HyojiKin.ToString("#,##0")
                    '0630追加）
                    .Cell("E" & keiLine & ":F" & keiLine).Attr.MergeCells = True
                    .Pos(1, keiLine - 1, m_Joken.Hyoji_1.Count + 1, keiLine - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.xlBold
                    .Cell("E" & keiLine).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.xlHRight
                End If

                ' Ruling happens before the counter advances, as with the detail rows.
                If PrintRowHyo_Keisen() < 0 Then
                    GoTo Exit_Proc
                End If

                m_xlsOutRowCount += m_Joken.LineCount

            End With
            ret = 0
Exit_Proc:
        Catch ex As Exception

            Dim st As New StackTrace()            '呼び出し元メソッドを特定
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            ' The error text goes to the caller through PO_ErrMsg, and ret stays -255.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        End Try
        Return ret
    End Function

#End Region

#Region "明細罫線"

    ''' <summary>
    ''' Boxes the block that starts at the current m_xlsOutRowCount. Hairline verticals are drawn
    ''' between the line-1 columns, then a thin outer frame. The outer edges are drawn last so they
    ''' replace the hairline on the rightmost column. A block of one row or two rows is covered
    ''' according to LineCount.
    ''' </summary>
    Private Function PrintRowHyo_Keisen() As Integer
        Dim sErr As String = ""
        Dim ret As Integer = -255

        Try
            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.xlThin
                Dim innerLineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.xlHairline
                Dim st As Integer = 1
                ' Pos row index of the block's first line. This matches keiLine - 1 in
                ' PrintRowHyo_Kei when LineCount is 1.
                Dim top As Integer = m_Joken.DataStartLine + m_xlsOutRowCount - 1
                ' The frame is as wide as the line-1 layout. For example, 6 columns span indexes 1
                ' to 6.
                Dim en As Integer = st + m_Joken.Hyoji_1.Count - 1
                Dim bo As Integer
                ' Only LineCount 2 extends the frame to a second row. Any other value is ruled as
                ' a single row.
                If m_Joken.LineCount = 2 Then
                    bo = top + 1
                Else
                    bo = top
                End If
                .Pos(st, top, en, bo).Attr.LineRight(innerLineStyle, xlColor.xlBlack)
                .Pos(st, top, en, top).Attr.LineTop(lineStyle, xlColor.xlBlack)
                .Pos(st, bo, en, bo).Attr.LineBottom(lineStyle, xlColor.xlBlack)
                .Pos(st, top, st, bo).Attr.LineLeft(lineStyle, xlColor.xlBlack)
                .Pos(en, top, en, bo).Attr.LineRight(lineStyle, xlColor.xlBlack)

                ret = 0

            End With
        Catch ex As Exception

            Dim st As New StackTrace()            '呼び出し元メソッドを特定
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            sErr = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name


        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return ret
    End Function

#End Region

#End Region

#Region "データ取得"
    ''' <summary>
    ''' レポート出力
    ''' </summary>
    Private Function PrintDataGokei() As Integer
        Dim sErr As String = ""

        Dim ret As Integer = -255
        Dim Table_data As DataTable

        Dim keyBuff1 As String = ""     'キーブレーク判定用
        Dim keyBuff2 As String = ""     'キーブレーク判定用

        Dim Key1Chg As Boolean  'キー１が変わった場合
        Dim Key2Chg As Boolean  'キー２が変わった場合

        Dim ret2 As Integer

        Try
            ' Only group 0, the grand total, is cleared before the run starts.
            _subtotalGroups(0).Initialize()

            _subtotalGroups(0).Initialize()

            Table_data = _dataSet.Tables(0)

            With XlsxReport1
                MDL_LU01_Main.m_frmSyori.SetBarValue(Table_data.Rows.Count, 0, 0)

                ' The template is loaded from FK01.gstrXlsDirNm plus the name held in
                ' MDL_LU01_Main.
                .FileName = FK01.gstrXlsDirNm & "\" & MDL_LU01_Main.m_ExcelTemplateNm

                'エクセルの初期化
                .Report.Start(ReportMode.Speed, "売上明細表")
                .Report.File()
                .Page.Start(m_Joken.DesignSheetNm, "1")

                ' The design sheet rows from 1 to PageRowCount are repeated as each page's body,
                ' and KaiPageGoukei repeats this after every page break.
                .Page.Repeat(1, m_Joken.PageRowCount)

                ' Row counting restarts at 0 because the first block is placed right at
                ' DataStartLine.
                m_xlsOutRowCount = 0

                '会社コードと略名および出力条件を印字
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                '並べ替えキー
                .Cell("**並べ替え１タイトル", 0, 0).Value = MDL_LU01_Main.m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0, 0).Value = MDL_LU01_Main.m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0, 0).Value = MDL_LU01_Main.m_Joken.Key(3)
                '作成日
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' The buffers start with a key no trimmed code can equal, so the first row always
                ' counts as a change of both keys.
                keyBuff1 = "変更感知のためありえないKEY名を設定しています"
                keyBuff2 = "変更感知のためありえないKEY名を設定しています"

                For Dt_count As Integer = 0 To Table_data.Rows.Count - 1
                    If keyBuff1 <> CStr(Table_data.Rows(Dt_count)("KEY1_CD")).Trim Then
                        Key1Chg = True
                    Else
                        Key1Chg = False
                    End If

                    ' A KEY2 break is also raised whenever KEY1 changes, even if KEY2_CD is the
                    ' same. For example, A/1 followed by B/1 sets both flags.
                    If keyBuff1 <> CStr(Table_data.Rows(Dt_count)("KEY1_CD")).Trim Or
                        keyBuff2 <> CStr(Table_data.Rows(Dt_count)("KEY2_CD")).Trim Then
                        Key2Chg = True
                    Else
                        Key2Chg = False
                    End If


                    ' TotalWithTax rows go to the tax-aware printer, and every other summary type
                    ' goes to the plain one. Both receive the same row and flags.
                    If m_Joken.SyukeiGokei = CellDefinitions.SummaryType.TotalWithTax Then
                        ret2 = PrintRowGoukei_Zei(Table_data.Rows(Dt_count), Key1Chg, Key2Chg)
                    Else
                        ret2 = PrintRowGoukei(Table_data.Rows(Dt_count), Key1Chg, Key2Chg)
                    End If

                    If ret2 < 0 Then
                        GoTo Exit_Proc
                    End If

                    ' The buffers are updated only after the row is printed, so the next
                    ' comparison is against this row.
                    keyBuff1 = CStr(Table_data.Rows(Dt_count)("KEY1_CD")).Trim
                    keyBuff2 = CStr(Table_data.Rows(Dt_count)("KEY2_CD")).Trim

                    MDL_LU01_Main.m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form handle the cancel click before the flag is
                    ' checked.
                    Application.DoEvents()
                    If MDL_LU01_Main.m_frmSyori.CancelClicked Then
                        sErr = "処理を中止しました。"
                        GoTo Exit_Proc
                    End If
                Next

                ' Starting at the last ruled row, all four borders are cleared across columns 1 to
                ' 12 down to the page end. This removes any rules left in the repeated template
                ' rows below the data.
                Dim bo As Integer = m_Joken.DataStartLine + m_xlsOutRowCount - 1
                .Pos(1, bo, 12, m_Joken.PageRowCount).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.xlEmpty, xlColor.xlBlack)
                .Pos(1, bo, 12, m_Joken.PageRowCount).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.xlEmpty, xlColor.xlBlack)
                .Pos(1, bo, 12, m_Joken.PageRowCount).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.xlEmpty, xlColor.xlBlack)
                .Pos(1, bo, 12, m_Joken.PageRowCount).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.xlEmpty, xlColor.xlBlack)

                .Page.End()
                .Report.End()

                ret = 0

            End With

Exit_Proc:
        Catch ex As Exception

            Dim st As New StackTrace()            '呼び出し元メソッドを特定
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            sErr = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            Try
                ' The page and report are ended again in the Finally, so an early exit or
                ' exception still closes them. Any exception here is dropped so it can't replace
                ' the message in sErr.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch apEx As Exception
            End Try

            If sErr <> "" Then
                MessageBox.Show(sErr, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
        Return ret
    End Function

#End Region

#Region " 改ページ "


    ''' <summary>
    ''' 改ページ処理
    ''' </summary>
    Private Function KaiPageGoukei() As Boolean

        Dim ret As Boolean = False

        'XlsxReportの位置を調整することで改ページとする
        Dim zureCnt As Integer = m_xlsOutRowCount + m_Joken.DataStartLine
        With XlsxReport1
            If zureCnt >= m_Joken.PageRowCount _
                                            Or zureCnt + 1 > m_Joken.PageRowCount Then

                .Page.Next(True)
                .Page.Repeat(1, m_Joken.PageRowCount)
                '会社コードと略名および出力条件を印字
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                '並べ替えキー
                .Cell("**並べ替え１タイトル", 0, 0).Value = MDL_LU01_Main.m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0, 0).Value = MDL_LU01_Main.m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0, 0).Value = MDL_LU01_Main.m_Joken.Key(3)
                '作成日
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' Resetting the counter makes the next block start at DataStartLine on the new
                ' page, and the borders are computed from that row too.
                m_xlsOutRowCount = 0
                ret = True

            End If
        End With

        Return ret

    End Function

#End Region

End Class
