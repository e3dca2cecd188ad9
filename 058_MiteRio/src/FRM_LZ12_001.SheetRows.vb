' Fills the form's spread sheet and an Excel ledger report with per-product stock movements. The
' AddRow functions each append one row block to the active sheet through AddSpdRow, find its first
' row as RowCount minus m_spdRows, and write either slip quantities or running totals. Those
' totals come from the shared m_hinKei and m_tanpinKei accumulators. SpdWriteKeisen draws borders
' around a cell range. PrintData walks the balance table in m_dsZan, loads those accumulators per
' product and per single item, and for each one emits a carry-forward row, detail rows and a total
' row into XlsxReport1 through the PrintRow functions; the accumulators are initialized and loaded
' before any row for that product or item is printed.
Imports MiteRio.MDL_LZ12_Main
Imports MiteRio.MDL_LZ12_001
Imports System.Globalization

Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

    '===============================================================================
    '処 理 概 要：Spreadに行挿入を行いデータ表示
    '           ：伝票データ編集行
    '    返　回　値：  0:正常終了
    '           ： -1:エラー（PO_ErrMsgに内容を設定）
    ''' <param name="PI_row"></param>
    ''' <param name="PI_IsPrintZan"></param>
    ''' <param name="PI_IsPrintYmd"></param>
    ''' <param name="PI_IsPrintDenNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, _
                            ByVal PI_IsPrintZan As Boolean, _
                            ByVal PI_IsPrintYmd As Boolean, _
                            ByVal PI_IsPrintDenNo As Boolean, _
                            ByRef PO_ErrMsg As String _
    ) As Integer
        ' First row of the block just appended; every cell written below is addressed from it.
        Dim nCurRow As Integer
        ' Stays -255 unless every step finishes, so a failed AddSpdRow or a caught exception
        ' returns -255 and only full success returns 0.
        Dim ret As Integer = -255
        Dim keiStructObj As KeiStruct
        Dim accumKei As Decimal '表示計算した累計
        Dim accumKei2 As Decimal 'DBから取得した累計

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                ' AddSpdRow appends m_spdRows rows at the end of the sheet; on failure its message
                ' stays in PO_ErrMsg and the Try is left with ret still -255. With RowCount 12
                ' after the append and m_spdRows 2, the next step picks row 10 as the block's
                ' first row.
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

                '追加した行をカレント行にする
                nCurRow = .RowCount - m_spdRows  'データは最終行に２行追加されている

                'Spreadに表示
                If PI_IsPrintYmd Then .Cells(nCurRow, enmCol.Ymd).Text = Com06_DayFmt(PI_row.Item("YMD"))    '納品日の表示

                'Mokuji用に先方名を格納 
                If CStr(PI_row("SAKI_NM2")).Trim = "" Then
                    ' When the second name is blank only the first name is shown; otherwise both
                    ' are joined, so names A and B display as A(B).
                    .Cells(nCurRow, enmCol.SakiRm).Text = CStr(PI_row("SAKI_NM")).Trim
                Else
                    .Cells(nCurRow, enmCol.SakiRm).Text = CStr(PI_row("SAKI_NM")).Trim & "(" & CStr(PI_row("SAKI_NM2")).Trim & ")"  '先方名
                End If

                If PI_IsPrintDenNo Then
                    ' Slip-number column: opening balance and Jokyaku rows leave it empty, Kasi
                    ' rows show JYU_NO after a prefix, and every other type shows DEN_NO.
                    Select Case CType(PI_row("DENPYO_TYPE"), MDL_LZ12_001.denTypeNo)
                        Case MDL_LZ12_001.denTypeNo.KaisiZaiko, MDL_LZ12_001.denTypeNo.Jokyaku
                            '開始残高行、次行への消極はアドレスを出さない
                        Case MDL_LZ12_001.denTypeNo.Kasi
                            .Cells(nCurRow, enmCol.DenNo).Text = "受 " & CStr(PI_row("JYU_NO")).Trim    '伝票番号に受注№
                        Case Else
                            .Cells(nCurRow, enmCol.DenNo).Text = CStr(PI_row("DEN_NO")) '伝票番号
                    End Select
                End If

                .Cells(nCurRow, enmCol.DenkuRm).Text = CStr(PI_row("DENKU_RM"))      '伝票区分
                .Cells(nCurRow, enmCol.Syubetu).Text = CStr(PI_row("HIN_SYU_RM"))    '品種
                .Cells(nCurRow, enmCol.KanriNo).Value = CStr(PI_row("KANRI_NO"))     '単品管理番号

                '各伝票区分に合わせた列に数量をセット
                Select Case CType(PI_row("DENPYO_TYPE"), MDL_LZ12_001.denTypeNo)
                    ' Each slip type writes its quantity into its own column, so a row fills only
                    ' the columns its type owns and the rest stay blank; a type not listed here
                    ' writes no quantity.
                    Case MDL_LZ12_001.denTypeNo.Kasi      '仮入庫
                        .Cells(nCurRow, enmCol.Tanka).Value = PI_row("TANKA")
                        .Cells(nCurRow, enmCol.KasiSur).Value = PI_row("KASI_SUR")

                    Case MDL_LZ12_001.denTypeNo.Uri      '売上
                        .Cells(nCurRow, enmCol.Tanka).Value = PI_row("TANKA")
                        .Cells(nCurRow, enmCol.UriSur).Value = PI_row("URI_SUR")

                    Case MDL_LZ12_001.denTypeNo.Kensyu      '検収
                        .Cells(nCurRow, enmCol.KenSur).Value = PI_row("KEN_SUR")
                        .Cells(nCurRow, enmCol.MessonSur).Value = PI_row("MESSON_SUR")
                        .Cells(nCurRow, enmCol.KenSebSur).Value = PI_row("KEN_SEB_SUR")
                        .Cells(nCurRow, enmCol.SebSur).Value = PI_row("SEB_SUR")

                    Case MDL_LZ12_001.denTypeNo.KensyuChobo      '検収（帳票専用）
                        '２行目（戻し行）の数量を表示
                        If CDec(PI_row("NYU_SUR")) = 0 Then
                            ' For these report-only rows the shared in/out column shows NYU_SUR,
                            ' falling back to SYU_SUR only when NYU_SUR is exactly 0; e.g. NYU_SUR
                            ' 0 with SYU_SUR 5 shows 5, and NYU_SUR 3 shows 3.
                            .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("SYU_SUR")
                        Else
                            .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("NYU_SUR")
                        End If

                    Case MDL_LZ12_001.denTypeNo.SeibiEnd
                        .Cells(nCurRow, enmCol.SebSur).Value = PI_row("SEB_SUR")

                    Case MDL_LZ12_001.denTypeNo.SeibiEndChobo
                        '２行目（戻し行）の数量を表示
                        If CDec(PI_row("NYU_SUR")) = 0 Then
                            .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("SYU_SUR")
                        Else
                            .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("NYU_SUR")
                        End If

                    Case MDL_LZ12_001.denTypeNo.Sir      '支給品
                        .Cells(nCurRow, enmCol.Tanka).Value = PI_row("TANKA")
                        .Cells(nCurRow, enmCol.SirSur).Value = PI_row("SIR_SUR")

                    ' Opening balance and Nyuko rows put NYU_SUR in the shared NyuSyuSur column,
                    ' while Syukko and Jokyaku rows put SYU_SUR in that same column.
                    Case MDL_LZ12_001.denTypeNo.KaisiZaiko      '開始残高
                        '「入数量欄」に表示
                        .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("NYU_SUR")

                    Case MDL_LZ12_001.denTypeNo.Nyuko
                        '「入数量欄」に表示
                        .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("NYU_SUR")

                    Case MDL_LZ12_001.denTypeNo.Syukko
                        '「出数量欄」に表示
                        .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("SYU_SUR")

                    Case MDL_LZ12_001.denTypeNo.Jokyaku      '消極
                        '「出数量欄」に表示
                        .Cells(nCurRow, enmCol.NyuSyuSur).Value = PI_row("SYU_SUR")

                End Select

                '品目単位で集計したデータをセットする
                keiStructObj = IIf(m_Joken.Tyohyo = MDL_LZ12_001.TyohyoSyu.CdTanpin, m_tanpinKei, m_hinKei)
                ' Both totals are reset before use, then derived from the accumulator picked by
                ' report kind: m_tanpinKei for the single-item report, m_hinKei otherwise.
                accumKei = 0
                accumKei2 = 0

                ' Balance in column 13 is StartZan - KasiSur - UriSur + KenSur - MessonSur +
                ' SirSur + NyuSyuSur. For example, 10 - 2 - 3 + 1 - 0 + 4 + 0 = 10.
                accumKei = keiStructObj.StartZan - keiStructObj.KasiSur - keiStructObj.UriSur + _
                            keiStructObj.KenSur - keiStructObj.MessonSur + keiStructObj.SirSur + keiStructObj.NyuSyuSur

                .Cells(nCurRow, enmCol.ZanSur).Value = accumKei

                ' MiseibiSur plus KenSebSur minus SebSur; e.g. 5 + 2 - 3 = 4.
                accumKei2 = keiStructObj.MiseibiSur + keiStructObj.KenSebSur - keiStructObj.SebSur  '2021/4/26

                .Cells(nCurRow, enmCol.ZanMiseibi).Value = accumKei2

                ' KasiKanou is the balance minus the ZanMiseibi figure; with the numbers above, 10
                ' - 4 = 6. All three columns come from the accumulator, not from PI_row, so they
                ' reflect whatever has been added to it before this row is written.
                .Cells(nCurRow, enmCol.KasiKanou).Value = accumKei - accumKei2
                'add start 20181219
                If Trim(CStr(PI_row("START_YMD"))) <> "" Then
                    .Cells(nCurRow, enmCol.StartYmd).Text = Com06_DayFmt(PI_row("START_YMD")) '開始日
                End If
                'add end 20181219

                .Cells(nCurRow, enmCol.Bikou).Text = PI_row("BIKOU")   '備考
                'データタイプ、伝票データNo、明細SEQをデータ行数分表示 
                For i As Integer = 0 To m_spdRows - 1
                    ' The slip keys are copied to every row of the block, not just the first, so
                    ' each of the m_spdRows rows carries its DATA_TYPE, DATA_NO and MEI_SEQ.
                    .Cells(nCurRow + i, enmCol.DataType).Value = PI_row("DATA_TYPE") 'データタイプ
                    .Cells(nCurRow + i, enmCol.DataNo).Value = PI_row("DATA_NO")   '伝票データNo
                    .Cells(nCurRow + i, enmCol.MeiSeq).Value = PI_row("MEI_SEQ")   '明細SEQ
                Next
            End With

            ' Reached only when every write succeeded.
            ret = 0

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message ends with this
            ' class and method name.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & _
                        vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        Return ret

    End Function

    '===============================================================================
    '処 理 概 要：Spreadに行挿入を行いデータ表示
    '           ：伝票データ集計行
    '    返　回　値：  0:正常終了
    '           ： -1:エラー（PO_ErrMsgに内容を設定）
    ''' <param name="PI_IsTanpin"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function AddRowKei(ByVal PI_IsTanpin As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success and -255 when AddSpdRow fails or an exception is caught, with the
        ' reason in PO_ErrMsg.
        Dim ret As Integer = -255
        Dim nCurRow As Integer
        Dim keiStructObj As KeiStruct
        Dim accumKei As Decimal = 0
        Dim accumKei2 As Decimal = 0

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet


                ' Appends the block the total will occupy; the first of its m_spdRows rows
                ' receives the values.
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

                '追加した行をカレント行にする
                nCurRow = .RowCount - m_spdRows  'データは最終行に２行追加されている

                ' The colour range runs from the block's first row to the sheet's last row across
                ' every column, so the whole appended block is tinted: light blue for a
                ' single-item total, the FK01 total colours for a product total.
                If PI_IsTanpin Then
                    '単品Noの段の場合、１列目は灰色にしない
                    .Cells(nCurRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorLightBlue
                    .Cells(nCurRow, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Black
                Else
                    .Cells(nCurRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    .Cells(nCurRow, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                End If

                '集計した値をスプレッドに表示する。
                keiStructObj = IIf(PI_IsTanpin, m_tanpinKei, m_hinKei)

                '表示データを計算した合計を算出
                If m_Joken.Tyohyo = MDL_LZ12_001.TyohyoSyu.CdTanpin Then
                    .Cells(nCurRow, enmCol.SakiRm).Value = "＊　" & keiStructObj.KanriNo & "計　＊"
                Else
                    .Cells(nCurRow, enmCol.SakiRm).Value = "＊　" & keiStructObj.HinRm & "計　＊"
                End If
                ' Every movement column shows its accumulated total, zeros included, unlike detail
                ' rows, which fill only their own type's columns.
                .Cells(nCurRow, enmCol.KasiSur).Value = keiStructObj.KasiSur                 '仮入庫数量
                .Cells(nCurRow, enmCol.SirSur).Value = keiStructObj.SirSur                 '支給数量
                .Cells(nCurRow, enmCol.UriSur).Value = keiStructObj.UriSur                 '売上数量
                .Cells(nCurRow, enmCol.KenSur).Value = keiStructObj.KenSur                 'add 20130626検収数量   2021/3/8 無償を検収の中に加えた。
                .Cells(nCurRow, enmCol.MessonSur).Value = keiStructObj.MessonSur                 'add 20130626 未成品数量  　２行目
                .Cells(nCurRow, enmCol.KenSebSur).Value = keiStructObj.KenSebSur            '検収(帳票用)      1行目
                .Cells(nCurRow, enmCol.SebSur).Value = keiStructObj.SebSur                 '制品数量 2020/8/13 
                .Cells(nCurRow, enmCol.NyuSyuSur).Value = keiStructObj.NyuSyuSur                 '入出庫数量

                ' Same balance formula as detail rows; e.g. StartZan 20, KasiSur 5, UriSur 3,
                ' KenSur 2, MessonSur 1, SirSur 0 and NyuSyuSur 4 give 20 - 5 - 3 + 2 - 1 + 0 + 4
                ' = 17.
                accumKei = keiStructObj.StartZan - keiStructObj.KasiSur - keiStructObj.UriSur + _
                            keiStructObj.KenSur - keiStructObj.MessonSur + keiStructObj.SirSur + keiStructObj.NyuSyuSur

                .Cells(nCurRow, enmCol.ZanSur).Value = accumKei       '在庫数量

                ' Same derivation as on detail rows; KasiKanou below is ZanSur minus this value,
                ' so 17 with 4 here shows 13.
                accumKei2 = keiStructObj.MiseibiSur + keiStructObj.KenSebSur - keiStructObj.SebSur  '2021/4/26

                .Cells(nCurRow, enmCol.ZanMiseibi).Value = accumKei2         '未精算数（ただし現在庫数に含まれているもの）
                .Cells(nCurRow, enmCol.KasiKanou).Value = accumKei - accumKei2        '現在庫数量

                'データタイプ、伝票データNo、明細SEQの表示
                .Cells(nCurRow, enmCol.DataType).Value = ""            'データタイプ
                ' These keys go to the block's first row only, unlike detail rows, which fill
                ' every row of the block.
                .Cells(nCurRow, enmCol.DataNo).Value = 0                           '伝票データNo
                .Cells(nCurRow, enmCol.MeiSeq).Value = 0                           '明細SEQ

            End With
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & _
            vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try
        Return ret

    End Function

    '===============================================================================
    '処 理 概 要：Spreadに行挿入を行いデータ表示
    '           ：繰越行
    '    返　回　値：  0:正常終了
    '           ： -1:エラー（PO_ErrMsgに内容を設定）
    ''' <param name="PI_IsTanpin"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function AddRowKurikosi(ByVal PI_IsTanpin As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success and -255 when either AddSpdRow call fails or an exception is
        ' caught.
        Dim ret As Integer = -255
        Dim nCurRow As Integer

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                ' For a single-item carry-forward an extra block is appended first and left
                ' without values, so the carry-forward row sits one block lower; the nCurRow from
                ' that first append is replaced below.
                If PI_IsTanpin Then
                    If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

                    '追加した行をカレント行にする
                    nCurRow = .RowCount - m_spdRows  'データは最終行に２行追加されている
                End If

                ' This block receives the carry-forward values; its first row becomes nCurRow.
                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

                '追加した行をカレント行にする
                nCurRow = .RowCount - m_spdRows  'データは最終行に２行追加されている

                ' Single-item carry-forwards are written in blue and labelled with KanriNo;
                ' product carry-forwards keep the default colour and a plain label.
                If PI_IsTanpin Then
                    .Rows(nCurRow).ForeColor = Color.Blue
                    .Cells(nCurRow, enmCol.SakiRm).Value = "【繰越 " & m_tanpinKei.KanriNo & "】"
                    ' Only the three balance columns are filled, straight from the opening
                    ' figures: ZanSur is StartZan, ZanMiseibi is MiseibiSur and KasiKanou is their
                    ' difference, e.g. 12 - 2 = 10.
                    .Cells(nCurRow, enmCol.ZanSur).Value = m_tanpinKei.StartZan
                    .Cells(nCurRow, enmCol.ZanMiseibi).Value = m_tanpinKei.MiseibiSur
                    .Cells(nCurRow, enmCol.KasiKanou).Value = m_tanpinKei.StartZan - m_tanpinKei.MiseibiSur
                Else
                    .Cells(nCurRow, enmCol.SakiRm).Value = "【繰越】"
                    .Cells(nCurRow, enmCol.ZanSur).Value = m_hinKei.StartZan
                    .Cells(nCurRow, enmCol.ZanMiseibi).Value = m_hinKei.MiseibiSur
                    .Cells(nCurRow, enmCol.KasiKanou).Value = m_hinKei.StartZan - m_hinKei.MiseibiSur
                End If

                'データタイプ、伝票データNo、明細SEQをデータ行数分表示 
                .Cells(nCurRow, enmCol.DataType).Value = ""            'データタイプ
                ' As on total rows, the keys are written to the block's first row only.
                .Cells(nCurRow, enmCol.DataNo).Value = 0                           '伝票データNo
                .Cells(nCurRow, enmCol.MeiSeq).Value = 0                           '明細SEQ
            End With

            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & _
           vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

        Return ret

    End Function

    '===============================================================================
    '処 理 概 要：行間に罫線を追加する⇒解除する。
    'IN            ：  True   追加
    '             ：  False  消去
    'IN             :   PI_TopRow：罫線を追加する開始行
    'IN             :   PI_LeftCol： 罫線を追加する開始列番号
    'IN             ：  PI_RowCount：罫線を追加する行数
    'IN             :   PI_ColCoount：罫線を追加する列数
    'IN-OUT：FpSpread
    '    返　回　値：0:終了,-1:異常
    '===============================================================================
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, _
                                    ByVal PI_TopRow As Integer, _
                                    ByVal PI_LeftCol As Integer, _
                                    ByVal PI_RowCount As Integer, _
                                    ByVal PI_ColCoount As Integer, _
                                    ByVal PI_LineTop As Boolean, _
                                    ByVal PI_LineLeft As Boolean, _
                                    ByVal PI_LineRight As Boolean, _
                                    ByVal PI_LineBottom As Boolean _
                                    ) As Integer

        ' Failure text is not handed back to the caller; the Finally shows it in a message box,
        ' and the caller only sees 0 or -255.
        Dim ErrMsg As String = ""
        Dim ret As Integer = -255
        ' Sides not requested stay Nothing and are passed as Nothing to the outline border, so
        ' only the requested sides get a line object.
        Dim LineTop As FarPoint.Win.ComplexBorderSide = Nothing
        Dim LineLeft As FarPoint.Win.ComplexBorderSide = Nothing
        Dim LineRight As FarPoint.Win.ComplexBorderSide = Nothing
        Dim LineBottom As FarPoint.Win.ComplexBorderSide = Nothing

        Try
            With spdMain.ActiveSheet

                '罫線を設定する範囲を取得する
                Dim rangeObj As FarPoint.Win.Spread.Model.CellRange = _
                New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                '罫線追加
                '外枠を罫線付きにする
                If PI_LineTop Then
                    ' Top and bottom lines are slanted dash-dot when PI_Kei is True; otherwise the
                    ' top is a thin line and the bottom a double line. Left and right are double
                    ' lines whenever they are requested.
                    If PI_Kei Then
                        LineTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SlantedDashDot)

                    Else
                        LineTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
                    End If

                End If

                If PI_LineLeft Then
                    LineLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                End If

                If PI_LineRight Then
                    LineRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                End If

                If PI_LineBottom Then
                    If PI_Kei Then
                        LineBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SlantedDashDot)
                    Else
                        LineBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                    End If

                End If
                ' The outline goes around the rectangle that starts at PI_TopRow and PI_LeftCol
                ' and spans PI_RowCount rows and PI_ColCoount columns.
                .SetOutlineBorder(rangeObj, New FarPoint.Win.ComplexBorder(LineLeft, LineTop, LineRight, LineBottom))

                '行の範囲内のセルに罫線を設定する。
                '内側に線を付ける　手動で追加した行に表示される罫線と同じにする
                Dim lineInsideSmallHori As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
                ' Inner borders of the same range get a thin line in the first side position only,
                ' with the other three sides Nothing.
                .SetInsideBorder(rangeObj, New FarPoint.Win.ComplexBorder(lineInsideSmallHori, Nothing, Nothing, Nothing))

            End With
            ret = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & _
                     vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' A message is shown only after a caught exception, since ErrMsg is set nowhere else.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret

    End Function

    '===============================================================================
    '処 理 概 要：Spreadに行挿入を行いデータ表示
    '    返　回　値：   0:正常終了、
    '               :   -255:エラー

    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer


        ' Holds the reason from any step; the Finally shows it, so a cancel also ends in a message
        ' box even though no exception occurred.
        Dim ErrMsg As String = ""
        Dim ret As Integer
        Dim founds As DataRow() = Nothing   '1商品に対する伝票データ
        ' Becomes 0 only after all rows are processed and the report is ended; every early Exit
        ' Try, cancel included, returns -255.
        Dim rtn As Integer = -255
        Dim foundsTanpin As DataRow() = Nothing
        Dim tmpSoukoCd As String = ""
        Dim tmpHinCd As String = ""
        Dim isFirstHin As Boolean = True


        Try

            With XlsxReport1

                '進捗バーの設定
                m_frmSyori.SetBarValue(m_dsZan.Tables(0).Rows.Count, 0, 0)

                'テンプレートファイル名指定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The report is started in Speed mode, a file is opened and page 1 of the design
                ' sheet is begun; Page.Repeat is then given rows 1 to m_Design_PageRow of the
                ' template.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "商品台帳")
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")

                .Page.Repeat(1, m_Design_PageRow)

                ' The output row counter is reset before any row is printed.
                m_xlsOutRowCount = 0

                '*************************************************************
                '残高データループ
                '1行ずつしか処理できないようになっているのでデータの最終行の翌行に｜表示する。
                '*************************************************************
                For RowCnt As Integer = 0 To m_dsZan.Tables(0).Rows.Count - 1

                    ' Warehouse and product codes identify the product; HasseiSum receives them
                    ' with the opening balance and is given founds for that product's slips.
                    tmpSoukoCd = CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("SOUKO_CD"))
                    tmpHinCd = CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("HIN_CD"))

                    '商品の開始残高数量を取得し、伝票データを絞込む
                    ret = HasseiSum( _
                        CStr(tmpSoukoCd), _
                        CStr(tmpHinCd), _
                        CDec(m_dsZan.Tables(0).Rows(RowCnt).Item("START_ZAN_SUR")), _
                        founds, _
                        ErrMsg)

                    '当商品に伝票発生がない場合(ret=100)は表示しない
                    If ret <> 100 Then
                        ' A result of 100 from HasseiSum skips the product entirely, with no
                        ' header, page break or rows, while a negative result aborts the whole
                        ' report.
                        If ret < 0 Then
                            Exit Try
                        End If

                        '商品ごとの集計エリア初期化
                        m_hinKei.Initialize()
                        'LZ16ではデータテーブルからの情報を取得するのに「mdlString.Trim」ではなぜかオリジナルのデータのまま取得されて、
                        '全角スペースの場合空白として認識されない（データを制作するときにセットされない）。そこでオリジナルのTrimで
                        'スペース（全角含む）だけを削除した。
                        m_hinKei.SoukoCd = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("SOUKO_CD")))
                        m_hinKei.SoukoRm = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("SOUKO_RM")))
                        m_hinKei.HinCd = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("HIN_CD")))
                        m_hinKei.HinNm = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("HIN_NM")))
                        m_hinKei.HinKm = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("HIN_KM")))
                        m_hinKei.HinRm = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("HIN_RM")))
                        m_hinKei.KanriNo = Trim(CStr(m_dsZan.Tables(0).Rows(RowCnt).Item("KANRI_NO")))
                        ' StartZan and MiseibiSur seed the product accumulator from the balance
                        ' row; CurrentZan starts equal to StartZan.
                        m_hinKei.StartZan = CDec(m_dsZan.Tables(0).Rows(RowCnt).Item("START_ZAN_SUR"))
                        m_hinKei.CurrentZan = m_hinKei.StartZan '実在庫初期セット
                        m_hinKei.MiseibiSur = CDec(m_dsZan.Tables(0).Rows(RowCnt).Item("START_MI_SEIBI_SUR"))

                        ' Only the first printed product fills the header cells here. Later products
                        ' call KaiPage first.
                        If Not isFirstHin Then
                            '印刷施設の場合は､１品１ページ
                            KaiPage(True, PI_ForExcel)

                        Else
                            '初回は、ページを飛ばす。
                            isFirstHin = False
                            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                            .Cell("**倉庫コード", 0, 0).Value = m_hinKei.SoukoCd
                            .Cell("**倉庫略名", 0, 0).Value = m_hinKei.SoukoRm
                            .Cell("**条件", 0, 0).Value = m_prtJoken
                            ' The invariant format info fixes the creation date as yyyy/MM/dd in
                            ' Gregorian form whatever the machine's culture.
                            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"
                            .Cell("**商品コード", 0, 0).Value = m_hinKei.HinCd
                            .Cell("**商品名", 0, 0).Value = m_hinKei.HinNm
                            .Cell("**商品カナ", 0, 0).Value = m_hinKei.HinKm
                            .Cell("**単品管理番号タイトル", 0, 0).Value = FK01.gstrKIKAKU_TITLE
                            ' Only for Excel output, the sheet-name cell joins the warehouse and
                            ' product short names with an underscore, so A and B give A_B.
                            If PI_ForExcel Then
                                .Cell("**エクセル出力時改シート名", 0, 0).Value = m_hinKei.SoukoRm & _
                                                           "_" & m_hinKei.HinRm
                            End If
                        End If


                        '繰越行
                        ret = PrintRowKurikosi(False, ErrMsg)
                        ' The product-level carry-forward row is printed in both report kinds,
                        ' before any single-item or slip rows.
                        If ret < 0 Then
                            Exit Try
                        End If

                        ' Single-item report: each KANRI_NO under this product gets its own
                        ' carry-forward, detail and total rows, and no product-level total row
                        ' follows.
                        If m_Joken.Tyohyo = MDL_LZ12_001.TyohyoSyu.CdTanpin Then
                            '単品ごとに集計する場合は、単品ごとに合計を表示する。
                            '伝票テーブルから「商品」で集計されている単品テーブルを検索
                            foundsTanpin = m_dsZan.Tables("Tanpin").Select( _
                                        "SOUKO_CD ='" & m_hinKei.SoukoCd.Replace("'", "''") & _
                                        "' AND HIN_CD = '" & m_hinKei.HinCd.Replace("'", "''") & "'", "KANRI_NO ASC")

                            ' The filter doubles any single quote in the codes so DataTable.Select
                            ' reads it as a literal; rows come back ordered by KANRI_NO. An empty
                            ' result prints nothing further for this product.
                            For rIdx As Integer = 0 To foundsTanpin.Length - 1
                                '単品ごとの集計エリア初期化
                                m_tanpinKei.Initialize()
                                m_tanpinKei.SoukoCd = m_hinKei.SoukoCd
                                m_tanpinKei.HinCd = m_hinKei.HinCd
                                ' Each item's accumulator is rebuilt from its own Tanpin row and
                                ' shares the product's warehouse and product codes.
                                m_tanpinKei.KanriNo = Trim(CStr(foundsTanpin(rIdx).Item("KANRI_NO")))
                                m_tanpinKei.StartZan = CDec(foundsTanpin(rIdx).Item("START_ZAN_SUR"))
                                m_tanpinKei.CurrentZan = m_tanpinKei.StartZan '実在庫初期セット
                                m_tanpinKei.MiseibiSur = CDec(foundsTanpin(rIdx).Item("START_MI_SEIBI_SUR"))

                                Dim founds_tanpin As DataRow() = Nothing   '1商品に対する伝票データ

                                '単品コードをキーに伝票データを抽出
                                ret = HasseiSum_Tanpin(m_tanpinKei, _
                                               m_tanpinKei.StartZan, _
                                               founds_tanpin, _
                                               ErrMsg)

                                ' An item with no slips is skipped before its carry-forward is
                                ' printed, so it leaves no rows at all.
                                If ret = 100 Then
                                    '当単品に伝票発生がない場合
                                    Continue For
                                ElseIf ret < 0 Then
                                    Exit Try
                                End If

                                ' 繰越行
                                ret = PrintRowKurikosi(True, ErrMsg)
                                If ret < 0 Then
                                    Exit Try
                                End If


                                ' For each slip in order, its quantities go to AddKei_HasseiSur
                                ' first, then HyojiHantei is given the whole slip array and the
                                ' current index, and only then is the row printed.
                                For fndIdx As Integer = 0 To founds_tanpin.Length - 1



                                    '取得した明細の数量を集計テーブルに抽出したデータを集計
                                    AddKei_HasseiSur(founds_tanpin(fndIdx))

                                    '表示データを書き分ける情報をセットする
                                    '単票をキーに項目の数量に値がない場合、表示されなくなる。　在庫数は必ず表示するのでその項目にアカを付けている。
                                    Dim IsPrintZan As Boolean = True
                                    ' All three flags are reset to True for every slip before
                                    ' HyojiHantei is called.
                                    Dim ISPrintYmd As Boolean = True
                                    Dim IsPrintDenNo As Boolean = True

                                    Call HyojiHantei(founds_tanpin, fndIdx, IsPrintZan, ISPrintYmd, IsPrintDenNo)

                                    ' データ行
                                    ret = PrintRowMeisai(founds_tanpin(fndIdx), _
                                                        IsPrintZan, _
                                                        ISPrintYmd, _
                                                        IsPrintDenNo, _
                                                        ErrMsg)
                                    If ret < 0 Then
                                        Exit Try
                                    End If
                                Next fndIdx

                                ' 合計行（単品ごと）
                                ret = PrintRowKei(True, ErrMsg)
                                ' The item total follows that item's last slip row.
                                If ret < 0 Then
                                    Exit Try
                                End If

                            Next rIdx
                        Else
                            ' Product report: when founds is empty no detail rows are printed, but
                            ' the product total row below is still printed.
                            If founds.Length <> 0 Then
                                For fndIdx As Integer = 0 To founds.Length - 1

                                    '取得した明細の数量を集計テーブルに抽出したデータを集計
                                    AddKei_HasseiSur(founds(fndIdx))

                                    Dim IsPrintZan As Boolean = True
                                    Dim ISPrintYmd As Boolean = True
                                    Dim IsPrintDenNo As Boolean = True


                                    '表示データを書き分ける情報をセットする
                                    '単票をキーに項目の数量に値がない場合、表示されなくなる。　在庫数は必ず表示するのでその項目にアカを付けている。
                                    Call HyojiHantei(founds, fndIdx, IsPrintZan, ISPrintYmd, IsPrintDenNo)

                                    ' データ行
                                    ret = PrintRowMeisai(founds(fndIdx), _
                                                         IsPrintZan, _
                                                         ISPrintYmd, _
                                                         IsPrintDenNo, _
                                                         ErrMsg)
                                    If ret < 0 Then
                                        Exit Try
                                    End If
                                Next fndIdx

                            End If


                            ' 合計行（品名ごと）
                            ret = PrintRowKei(False, ErrMsg)
                            If ret < 0 Then
                                Exit Try
                            End If

                        End If

                    End If

                    ' Progress counts every balance row, skipped products included, so the bar
                    ' reaches the row count set at the start. DoEvents lets a click on the cancel
                    ' button be processed between products.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    ' A cancel sets ErrMsg and leaves by Exit Try, so the end calls below are
                    ' skipped and only the Finally ends the report.
                    If m_frmSyori.CancelClicked Then 'キャンセルボタンがクリックされた
                        ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next RowCnt

                ' Normal end of page and report; the Finally makes these calls again.
                .Page.End()
                .Report.End()

            End With

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & _
                     vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            'Finallyの中でExcelを呼ぶとやはり覚めないゾンビがうまれる。
            Try
                ' Ends the page and report again so a report left open by an early exit is closed;
                ' any exception from these calls is discarded, whichever path led here.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            ' The box covers exceptions, cancel, and any text the helpers left in ErrMsg.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

End Class
