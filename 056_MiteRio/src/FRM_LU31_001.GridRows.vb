' Builds the form's main spread grid, fills it with records, and opens the matching entry program
' when a record is double-clicked. SetSpdDefine sets the sheet options and registers the named
' styles that AddSpdRow later assigns to cells. AddRowMeisai takes one DataRow and writes it into
' a block of C_SPD_ROWS rows that AddSpdRow appends. Each block keeps the record type in the
' hidden DataType column of its first row and the record number in the DataNo cell of its second
' row. The double-click handler reads those two cells, checks permissions and starts sales or
' deposit entry for that number. It then polls ReadPgHandle until the started program appears in
' C14_ACTIVE_PG with a window handle.
Imports System.Windows.Forms
Imports System.Drawing
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.FK01
Imports MiteRio.SpdComm
Imports MiteRio.Com06
Imports MiteRio.MDL_LU31_Main
Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001


    '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////


    '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Function SetSpdDefine() As Integer

        Dim strMSG As String

        strMSG = ""
        ' The result stays -255 until every step has passed; only the final assignment below sets
        ' 0.
        SetSpdDefine = -255

        Try

            'タブシートの表示位置
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            ' セルに入力モードを解除する
            'フォーカス可能なセルの枠を点線で表示
            'セルタグをコピーしない
            'バンドを呼び出すキー指定をOFF
            SetFocusIndicator(spdMain)
            ' These two helpers act on the whole spread, so they run before the sheet settings and
            ' styles below.
            ChangeInputmap(spdMain)

            With spdMain.Sheets(0)
                .ReferenceStyle = ReferenceStyle.R1C1
                '入力モード
                .OperationMode = OperationMode.Normal
                '行ヘッダ無
                .RowHeader.Visible = False
                'メモ使用不可
                .AllowNoteEdit = False

            End With
            'デフォルト
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMSG, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            '右
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMSG, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            '中央
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strMSG, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then Exit Try

            '金額
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMSG, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try

            '単価
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strMSG, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try
            '数量
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strMSG, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try


            ' Header cell (0, 2) takes its caption from gstrKIKAKU_TITLE instead of a fixed text.
            spdMain.Sheets(0).ColumnHeader.Cells(0, 2).Text = gstrKIKAKU_TITLE

            ' The DataType column is hidden but still holds values, since the double-click handler
            ' reads it to choose which program to open.
            spdMain.Sheets(0).Columns(enmCol1.DataType).Visible = False

            SetSpdDefine = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            ' Only a non-empty strMSG is shown, so a style helper that returns non-zero without a
            ' message makes this function fail silently with -255.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '----------------------------------------------------------------------------------
    'セルダブルクリック（前段へのジャンプ処理）
    '----------------------------------------------------------------------------------
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim intRtn As Integer
        Dim strMSG As String
        Dim strEXE As String
        Dim intTargetPGHandle As IntPtr
        Dim intDataRow As Integer
        Dim intParamsRow As Integer
        Dim strDenNO As String

        strEXE = ""
        intTargetPGHandle = Nothing
        strMSG = ""

        Try
            ' Each record fills two rows, and a click on either row maps to the same pair. With
            ' two rows per record, a click on row 5 gives 5 Mod 2 = 1, so data row 4 and parameter
            ' row 5; a click on row 4 also gives 4 and 5.
            If e.Row Mod C_SPD_ROWS <> 0 Then
                intDataRow = e.Row - 1
                intParamsRow = e.Row
            Else
                intDataRow = e.Row
                intParamsRow = e.Row + 1
            End If

            '表示対象のEXEを決定（入力or売上訂正or入金訂正）
            Select Case spdMain.ActiveSheet.Cells(intDataRow, enmCol1.DataType).Text
                ' Type 5 opens sales entry and type 6 opens deposit entry; the user needs edit or
                ' view rights for that program.
                Case "5"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then Exit Sub
                Case "6"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_NykInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_NykInp)) Then Exit Sub
                ' Any other type, including an empty cell, opens nothing.
                Case Else
                    Exit Sub
            End Select

            ' The number comes from the DataNo cell that AddRowMeisai writes in the second row;
            ' blank or 0 means there is no record to open.
            strDenNO = spdMain.ActiveSheet.Cells(intParamsRow, enmCol2.DataNo).Text
            If strDenNO = "" Or strDenNO = "0" Then Exit Sub

            ' The form is locked while the program starts; the Finally block unlocks it on every
            ' exit, including each Exit Sub below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '-----------------------------------------------------
            '表示対象のEXEを起動するための引数を準備
            strEXE = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & strDenNO

            ' The argument string joins company code, operator, terminal, terminal name, a fixed
            ' 0, a fixed mode word and the record number with single spaces. This second Select
            ' reads the same cell, so its Case Else is reached only for type 6, because the first
            ' Select already left for other values.
            Select Case spdMain.ActiveSheet.Cells(intDataRow, enmCol1.DataType).Text
                Case "5"
                    '表示中かチェック（多重起動しない）
                    intRtn = FK01_FncCheckHyojiPG(C_URIINP_PGID, intTargetPGHandle, strMSG)
                    ' A negative result leaves the helper's message in strMSG, and the Finally
                    ' block shows it.
                    If intRtn < 0 Then Exit Sub
                    ' PG_Hyoji means the sales entry program is already open on this terminal, so
                    ' a second copy is never started.
                    If intRtn = FKDef.genmKidoSts.PG_Hyoji Then
                        MessageBox.Show("売上入力画面は表示中です。先に閉じてください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    '起動PGテーブル等にレコード作成（dblclick時に起動PGテーブルエラーになるため追加）
                    Dim PO_SekinKaisyaCd As String = ""
                    Dim PO_SekinTanId As String = ""
                    ' The program is registered in the active-program records before it starts. A
                    ' positive result means another terminal holds it, and the message names the
                    ' holder from PO_SekinTanId; a negative result shows the helper's own message.
                    intRtn = FK01_FncEntry_PGID(C_URIINP_PGID, PO_SekinKaisyaCd, PO_SekinTanId, strMSG, False)
                    If intRtn <> 0 Then
                        If intRtn > 0 Then
                            strMSG = "他の端末で 『" & PO_SekinTanId & "』 が起動されているため、" & vbCrLf & "この端末で 『売上入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    'EXE呼び出し
                    If System.Diagnostics.Process.Start(m_exePath_UriInp, strEXE) Is Nothing Then
                        strMSG = "プログラムの起動に失敗しました。" & vbCrLf & strMSG
                        Exit Sub
                    End If

                    '起動が完了するのを待って起動した該当PGのハンドルを取得

                    Dim intWait As Integer = 0
                    ' The loop checks every 100 ms. It stops on 0 (the program registered its
                    ' handle), and after 51 not-ready results (about 5 seconds) it leaves quietly
                    ' with no message.
                    Do
                        System.Threading.Thread.Sleep(100)

                        intRtn = ReadPgHandle(C_URIINP_PGID, strMSG)

                        Select Case intRtn
                            Case 0
                                Exit Do
                            Case Com01Def.Com01Err.Inv

                                intWait += 1
                                If intWait > 50 Then
                                    Exit Do
                                End If
                            Case Else
                                ' ReadPgHandle has already shown its own error box, so the message
                                ' is cleared here to keep the Finally block from showing it a
                                ' second time.
                                strMSG = ""
                                Exit Sub
                        End Select

                    Loop

                ' Deposit entry follows the same check, register, start and poll steps as sales
                ' entry, using the NYKINP program id and path.
                Case Else
                    '表示中かチェック（多重起動しない）
                    intRtn = FK01_FncCheckHyojiPG(C_NYKINP_PGID, intTargetPGHandle, strMSG)
                    If intRtn < 0 Then Exit Sub
                    If intRtn = FKDef.genmKidoSts.PG_Hyoji Then
                        MessageBox.Show("入金入力画面は表示中です。先に閉じてください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    '起動PGテーブル等にレコード作成（dblclick時に起動PGテーブルエラーになるため追加）
                    Dim PO_SekinKaisyaCd As String = ""
                    Dim PO_SekinTanId As String = ""
                    intRtn = FK01_FncEntry_PGID(C_NYKINP_PGID, PO_SekinKaisyaCd, PO_SekinTanId, strMSG, False)
                    If intRtn <> 0 Then
                        If intRtn > 0 Then
                            strMSG = "他の端末で 『" & PO_SekinTanId & "』 が起動されているため、" & vbCrLf & "この端末で 『入金入力』 を起動することはできません。"
                        End If
                        Exit Sub
                    End If

                    'EXE呼び出し
                    If System.Diagnostics.Process.Start(m_exePath_NykInp, strEXE) Is Nothing Then
                        strMSG = "プログラムの起動に失敗しました。" & vbCrLf & strMSG
                        Exit Sub
                    End If

                    '起動が完了するのを待って起動した該当PGのハンドルを取得

                    Dim intWait As Integer = 0
                    Do
                        System.Threading.Thread.Sleep(100)

                        intRtn = ReadPgHandle(C_NYKINP_PGID, strMSG)

                        Select Case intRtn
                            Case 0
                                Exit Do
                            Case Com01Def.Com01Err.Inv

                                intWait += 1
                                If intWait > 50 Then
                                    Exit Do
                                End If
                            Case Else
                                strMSG = ""
                                Exit Sub
                        End Select

                    Loop

            End Select

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally
            ' The form and cursor are reset before any message is shown, so the box never appears
            ' over a locked form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    '----------------------------------------------------------------------------------------
    '表示していたEXEのハンドルを取得 PI_PgId（0:OK、15:OKだが該当EXEの起動完了したっていない、それ以外:NG）
    '----------------------------------------------------------------------------------------
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Long
        Dim strMSG As String
        Dim strSQLCmd As String
        Dim adoDataSet As DataSet = Nothing

        ' Returns 0 when a matching row exists, Com01Err.Inv when none exists yet, and -255 on any
        ' error. Errors are shown in this function's own Finally block, so callers must not show
        ' PO_ErrMsg again.
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""
            ' The id is trimmed before the empty check, so an id made only of spaces counts as
            ' missing.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            '起動するEXE(PG)ID
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '起動PGテーブル読み込み
            strSQLCmd = ""
            ' A matching row needs a non-zero HWND, this program id, this terminal and this
            ' company; single quotes in each value are doubled before being placed in the SQL
            ' text.
            strSQLCmd = strSQLCmd & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQLCmd = strSQLCmd & " WHERE"
            strSQLCmd = strSQLCmd & "   HWND <> 0 AND "
            strSQLCmd = strSQLCmd & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQLCmd = strSQLCmd & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQLCmd = strSQLCmd & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            adoDataSet = New DataSet
            ' A negative result is a read error; the Inv result means the query returned no rows.
            nRtn = gcnnMain.ExecuteAdapter(strSQLCmd, adoDataSet, "")
            If nRtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If nRtn = Com01Def.Com01Err.Inv Then
                ' No row with a non-zero HWND exists yet, and callers treat this as "started but
                ' not ready".
                ReadPgHandle = Com01Def.Com01Err.Inv   'データ無（起動完了していない）
                Exit Try
            End If

            ' Only whether a row exists is tested; the HWND value itself is not read into
            ' anything.
            ReadPgHandle = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        Finally

            ' The message is shown here, which is why the polling caller clears its copy before
            ' leaving.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    '----------------------------------------------------------------------------------------
    ' スプレッドに１行(明細＋KMゼロorマイナス消込消残)追加処理
    ' ----------------------------------------------------------------------------------------
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        Dim intMotorow As Integer
        Dim nowRow As Integer

        ' Appends one empty record block at the bottom of the sheet and styles it. It returns 0,
        ' or -255 with the text in PO_ErrMsg; no message box is shown here, so the caller decides
        ' how to report.
        AddSpdRow = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                'スプレッドの現行件数を元に追加行の開始行をセット
                intMotorow = .RowCount

                '消費税明細行含めて2行
                .RowCount = .RowCount + C_SPD_ROWS
                ' The whole block first gets the plain text style. The per-cell styles below must
                ' come after it, because assigning the range style later would overwrite them.
                .Cells(intMotorow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(intMotorow, 0, .RowCount - 1, .ColumnCount - 1).NoteStyle = FarPoint.Win.Spread.NoteStyle.NoDisplay

                ' スタイル設定
                nowRow = .RowCount - C_SPD_ROWS
                ' nowRow equals intMotorow. The first row holds the enmCol1 layout and the second
                ' row holds the enmCol2 layout.
                .Cells(nowRow, enmCol1.TaniNm).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(nowRow, enmCol1.Tukisu).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(nowRow, enmCol1.Zei).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(nowRow + 1, enmCol2.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(nowRow + 1, enmCol2.KikanTo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(nowRow + 1, enmCol2.Nissu).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(nowRow + 1, enmCol2.Sur).StyleName = C_STYLENAME_SUR
                .Cells(nowRow + 1, enmCol2.Tanka).StyleName = C_STYLENAME_TANKA
                .Cells(nowRow + 1, enmCol2.UriKin).StyleName = C_STYLENAME_CURRENCY
                .Cells(nowRow + 1, enmCol2.UriZeikomi).StyleName = C_STYLENAME_CURRENCY
                ' 現金消費税額（商品単位）
                .Cells(nowRow + 1, enmCol2.MiKesiKin).StyleName = C_STYLENAME_CURRENCY
                ' 残高金額（商品単位）
                .Cells(nowRow + 1, enmCol2.NykKin).StyleName = C_STYLENAME_CURRENCY
                ' 残高額（伝票単位）
                .Cells(nowRow + 1, enmCol2.UriZandaka).StyleName = C_STYLENAME_CURRENCY
                ' GenbaNm, HinNm and UriZeikomi each span two columns, so the column to the right
                ' of each stays covered in its row.
                .Cells(nowRow, enmCol1.GenbaNm).ColumnSpan = 2
                .Cells(nowRow + 1, enmCol2.HinNm).ColumnSpan = 2
                .Cells(nowRow + 1, enmCol2.UriZeikomi).ColumnSpan = 2
                ' 配色
                ' キーブレークの1行目はKMデータじゃなく前残（金額、消費税）データのため隙間正しい
                If intMotorow = 0 Then
                    ' The first block is white. Later blocks take the opposite of the previous
                    ' row's column 1 colour: white, light blue, white, and so on, one band per
                    ' record.
                    .Cells(intMotorow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = System.Drawing.Color.White
                ' This test relies on the previous block having a single colour across column 1,
                ' which the range assignments here always give.
                ElseIf .Cells(intMotorow - 1, 1).BackColor = gcolorLightBlue Then
                    .Cells(intMotorow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = System.Drawing.Color.White
                Else
                    .Cells(intMotorow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorLightBlue
                End If

                ' The grid lines are drawn for the new block starting at intMotorow. A negative
                ' result leaves -255 with no message set in this function.
                If SpdWriteKeisen(False, intMotorow, 0, 2, .ColumnCount, True, False, False, False) < 0 Then Exit Try

            End With

            AddSpdRow = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' 明細データ１レコードをスプレッド１行表示
    ' ---------------------------------------------------------------------------------------
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        Dim intMotorow As Integer

        AddRowMeisai = -255

        Try
            PO_ErrMsg = ""
            With spdMain.ActiveSheet

                ' The new block always starts C_SPD_ROWS rows from the end. LineSu is counted only
                ' after a successful append; a value of 1 marks a voucher's first line, so it must
                ' be 0 before that line arrives.
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try
                intMotorow = .RowCount - C_SPD_ROWS
                '2行目設定前に改行

                m_denKei.LineSu += 1

                ' DATA_TYPE 5 rows (sales lines) get the full set of code, period, quantity and
                ' tax cells. Other types take the shorter branch further down.
                If CStr(PI_row("DATA_TYPE")) = "5" Then  '行種別(0:通常、1:空白、2:リマーク、3:摘要、4:商品名)
                    ' Only normal lines (GYO_SYU_FL 0) get the date, codes, unit and months; other
                    ' line kinds keep those cells blank.
                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case 0
                            ' 最初の行のみ伝票日付
                            If m_denKei.LineSu = 1 Then
                                .Cells(intMotorow, enmCol1.DenYmd).Text = Com06_DayFmt(PI_row("DEN_YMD"))
                            End If
                            .Cells(intMotorow, enmCol1.HinCd).Text = CStr(PI_row("HIN_CD"))
                            .Cells(intMotorow, enmCol1.Kikaku).Text = CStr(PI_row("KIKAKU"))
                            .Cells(intMotorow, enmCol1.TaniNm).Text = CStr(PI_row("TANI_NM"))

                            ' A month count of 0 is left blank rather than shown as 0.
                            If CInt(PI_row("TUKISU")) <> 0 Then
                                .Cells(intMotorow, enmCol1.Tukisu).Value = CStr(PI_row("TUKISU"))
                            End If
                            ' The site name is written only on the record with LINE_NO 1.
                            If CInt(PI_row("LINE_NO")) = 1 AndAlso CInt(PI_row("GYO_SYU_FL")) = 0 Then
                                .Cells(intMotorow, enmCol1.GenbaNm).Text = Trim(CStr(PI_row("GENBA_NM1"))) & Trim(CStr(PI_row("GENBA_NM2")))
                            End If

                    End Select
                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case 0
                            .Cells(intMotorow, enmCol1.KikanFrom).Text = Com06_DayFmt(PI_row("KIKAN_FROM"))
                    End Select
                    .Cells(intMotorow, enmCol1.HinSyuRm).Value = CStr(PI_row("HIN_SYU_RM"))
                    ' When TAX_PROC_FL is 2 or 9, only the amount is written here; the tax,
                    ' tax-rate and DenkuRm cells stay empty.
                    If CInt(PI_row("TAX_PROC_FL")) = 2 Or CInt(PI_row("TAX_PROC_FL")) = 9 Then
                        .Cells(intMotorow + 1, enmCol2.UriKin).Value = PI_row("URI_KIN")
                    Else
                        ' In lump tax-inclusive output, rows at or past gunyTAX_LAST_LINE_NO show
                        ' URI_IKKATUZEI as tax, and earlier rows show only the amount. Otherwise
                        ' those later rows show URI_ZEI, and earlier rows show both URI_ZEI and
                        ' the amount.
                        If m_Joken.ZeiSyutuHou = Com06JogaiZeiSyutuHou.IkkatuZeikomiSyutu Then
                            ' rev022 ↓
                            If CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                                .Cells(intMotorow, enmCol1.Zei).Value = Format(PI_row("URI_IKKATUZEI"), "#,##0")
                            Else
                                .Cells(intMotorow + 1, enmCol2.UriKin).Value = PI_row("URI_KIN")
                            End If
                            ' rev022 ↑

                        ElseIf CDbl(PI_row("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                            If CInt(PI_row("TAX_PROC_FL")) = 0 Then
                                .Cells(intMotorow, enmCol1.Zei).Value = Format(PI_row("URI_ZEI"), "#,##0")
                            Else
                                .Cells(intMotorow, enmCol1.Zei).Value = Format(PI_row("URI_ZEI"), "#,##0")
                            End If
                        Else
                            .Cells(intMotorow, enmCol1.Zei).Value = Format(PI_row("URI_ZEI"), "#,##0")
                            .Cells(intMotorow + 1, enmCol2.UriKin).Value = PI_row("URI_KIN")
                        End If
                        ' The label and rate are joined with a space. A label X with rate 10 gives
                        ' "X 10%"; a rate of 0 gives "X " with no number.
                        .Cells(intMotorow, enmCol1.Zeirit).Value = CStr(PI_row("URI_KAZEI_RM")) & " " & If(CInt(PI_row("URI_ZEIRIT")) = 0, "", CStr(PI_row("URI_ZEIRIT")) & "%")
                        .Cells(intMotorow, enmCol1.DenkuRm).Text = CStr(PI_row("DENKU_RM"))
                    End If
                    ' This hidden cell is what the double-click handler checks to pick sales or
                    ' deposit entry.
                    .Cells(intMotorow, enmCol1.DataType).Value = PI_row("DATA_TYPE")

                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case 0
                            If m_denKei.LineSu = 1 Then
                                .Cells(intMotorow + 1, enmCol2.DenNo).Text = CStr(PI_row("DEN_NO"))
                            End If
                            .Cells(intMotorow + 1, enmCol2.HinNm).Text = CStr(PI_row("HIN_NM1"))
                            .Cells(intMotorow + 1, enmCol2.Bikou).Text = CStr(PI_row("BIKOU"))
                            ' The TOKSK_RM name is shown only when it differs from SEQSK_RM after
                            ' trimming, so a matching name is not repeated.
                            If CStr(PI_row("SEQSK_RM")).Trim <> CStr(PI_row("TOKSK_RM")).Trim Then
                                .Cells(intMotorow + 1, enmCol2.TokskRm_Ko).Text = CStr(PI_row("TOKSK_RM"))
                            End If
                    End Select
                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case 0
                            .Cells(intMotorow + 1, enmCol2.KikanTo).Text = Com06_DayFmt(PI_row("KIKAN_TO"))
                    End Select
                    ' Quantity and unit price are written for every sales line, whatever its
                    ' GYO_SYU_FL.
                    .Cells(intMotorow + 1, enmCol2.Sur).Value = PI_row("SUR")
                    .Cells(intMotorow + 1, enmCol2.Tanka).Value = PI_row("TANKA")
                    Select Case CInt(PI_row("GYO_SYU_FL"))
                        Case 0
                            If CInt(PI_row("NISSU")) <> 0 Then
                                .Cells(intMotorow + 1, enmCol2.Nissu).Value = CStr(PI_row("NISSU"))
                            End If
                    End Select
                    ' Across both passes, UriKin is filled only when TAX_PROC_FL is 2 or 9 or
                    ' LINE_NO is below gunyTAX_LAST_LINE_NO; this pass writes the same value
                    ' again.
                    If CInt(PI_row("TAX_PROC_FL")) = 2 Or CInt(PI_row("TAX_PROC_FL")) = 9 Then
                        .Cells(intMotorow + 1, enmCol2.UriKin).Value = PI_row("URI_KIN")
                    ElseIf m_Joken.ZeiSyutuHou = Com06JogaiZeiSyutuHou.IkkatuZeikomiSyutu Then
                        ' rev022 ↓
                        If CDbl(PI_row("LINE_NO")) < gunyTAX_LAST_LINE_NO Then
                            .Cells(intMotorow + 1, enmCol2.UriKin).Value = PI_row("URI_KIN")
                        End If
                        ' rev022 ↑
                    ElseIf CDbl(PI_row("LINE_NO")) < gunyTAX_LAST_LINE_NO Then
                        .Cells(intMotorow + 1, enmCol2.UriKin).Value = PI_row("URI_KIN")
                    End If
                    ' The tax-inclusive amount is the pre-tax amount plus the tax that matches the
                    ' output mode; for example, 1000 plus 100 tax gives 1100.
                    If m_Joken.ZeiSyutuHou = Com06JogaiZeiSyutuHou.IkkatuZeikomiSyutu Then
                        ' rev022 ↓
                        .Cells(intMotorow + 1, enmCol2.UriZeikomi).Value = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_IKKATUZEI"))
                        ' rev022 ↑
                    Else
                        .Cells(intMotorow + 1, enmCol2.UriZeikomi).Value = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_ZEI"))

                    End If
                    ' For credit vouchers only, the amount still to be cleared is KESI_TAISYO
                    ' minus KESI_KIN, for example 5000 - 3000 = 2000. A difference of 0 leaves the
                    ' cell blank.
                    If m_denKei.Genkake_Fl = FKDef.genmGenKakeFl.Kake Then
                        If CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN")) <> 0 Then

                            .Cells(intMotorow + 1, enmCol2.MiKesiKin).Value = CDec(PI_row("KESI_TAISYO")) - CDec(PI_row("KESI_KIN"))
                        End If
                    End If


                    ' This is the number the double-click handler passes to the entry program.
                    .Cells(intMotorow + 1, enmCol2.DataNo).Value = PI_row("DATA_NO")

                Else
                    '-------------------------------------------------------------------------
                    '消費税の行
                    '-------------------------------------------------------------------------
                    If m_denKei.LineSu = 1 Then
                        ' Rows of other types get only the date and number on the first line, the
                        ' codes, DenkuRm, the name, the deposit amount and the remark, with no
                        ' quantity or tax cells.
                        .Cells(intMotorow, enmCol1.DenYmd).Text = Com06_DayFmt(PI_row("DEN_YMD"))
                    End If
                    .Cells(intMotorow, enmCol1.HinCd).Text = CStr(PI_row("HIN_CD"))
                    .Cells(intMotorow, enmCol1.Kikaku).Text = CStr(PI_row("KIKAKU"))
                    .Cells(intMotorow, enmCol1.DenkuRm).Text = CStr(PI_row("DENKU_RM"))

                    .Cells(intMotorow, enmCol1.DataType).Value = PI_row("DATA_TYPE")

                    If m_denKei.LineSu = 1 Then
                        .Cells(intMotorow + 1, enmCol2.DenNo).Text = CStr(PI_row("DEN_NO"))
                    End If
                    ' 得意先コード
                    .Cells(intMotorow + 1, enmCol2.HinNm).Text = CStr(PI_row("HIN_NM1"))
                    ' The deposit amount goes in NykKin, the cell that the running balance below
                    ' adds or subtracts.
                    .Cells(intMotorow + 1, enmCol2.NykKin).Value = PI_row("NYK_KIN")
                    '担当者コード
                    .Cells(intMotorow + 1, enmCol2.Bikou).Text = CStr(PI_row("BIKOU"))


                    .Cells(intMotorow + 1, enmCol2.DataNo).Value = PI_row("DATA_NO")

                End If
                ' In detail mode, the voucher's last line also shows the running balance. The
                ' m_denKei totals are read here, while LineSu is the only m_denKei value this
                ' function changes.
                If m_Joken.DenKei = MDL_LU31_001.DenpyoKei.Meisai Then
                    If CStr(PI_row("LAST_LINE")) = "1" Then
                        Dim Zei As Decimal
                        If m_Joken.ZeiSyutuHou = Com06JogaiZeiSyutuHou.IkkatuZeikomiSyutu Then
                            ' rev022 ↓
                            Zei = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_IKKATUZEI"))
                            ' rev022 ↑
                        Else
                            Zei = CDec(PI_row("URI_ZEIOFF")) + CDec(PI_row("URI_ZEI"))
                        End If

                        If CInt(PI_row("URIK_FUGO")) = 1 Then
                            ' With sign 1, start 10000, UriZeikomi 2000, UriNykKin -500,
                            ' tax-inclusive 1100 and NYK_KIN 0, the balance is 10000 + 2000 - 500
                            ' + 1100 + 0 = 12600. With sign -1, the last two terms are subtracted
                            ' instead.
                            .Cells(intMotorow + 1, enmCol2.UriZandaka).Value = m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin + Zei + CDec(PI_row("NYK_KIN"))
                        ElseIf CInt(PI_row("URIK_FUGO")) = -1 Then
                            .Cells(intMotorow + 1, enmCol2.UriZandaka).Value = m_denKei.UriStartZan + m_denKei.UriZeikomi + m_denKei.UriNykKin - Zei - CDec(PI_row("NYK_KIN"))
                        Else
                            ' Any sign other than 1 or -1 shows only the opening balance.
                            .Cells(intMotorow + 1, enmCol2.UriZandaka).Value = m_denKei.UriStartZan
                        End If
                    End If
                End If
            End With


            AddRowMeisai = 0

        Catch ex As Exception
            ' A DBNull in any column passed to CStr, CInt or CDec throws here, leaving -255 with
            ' the exception text in PO_ErrMsg and no message box.
            Dim objFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod.Name
        End Try

    End Function


End Class
