Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Prepares one grid line whose first sheet row is PI_FirstRow. Returns 0 on success, or -255
    ''' with PO_sErrMsg set if any step throws.
    ''' </summary>
    Private Function SpdSetCellState_OneLine_Ikkatu(ByVal PI_FirstRow As Integer, _
                                                PI_tSpdHideFld As typSpdHideFld, _
                                                ByRef PO_sErrMsg As String) As Integer
        ' Filled from display setting 8 before the cost cells are touched, so every cost field
        ' below follows one value.
        Dim blnGenkaHyoji As Boolean
        ' Stays -255 unless every step below completes, so a partly prepared line still reports
        ' failure.
        SpdSetCellState_OneLine_Ikkatu = -255
        ' Any exception from a cell read, a cell-state call, a cast or a settings lookup goes to
        ' the Catch block, and the return value stays -255.
        Try
            ' The Fld table gives each fldId a Dan, which is a row offset within the line, and a
            ' Retu, which is a sheet column. Every cell on this line is addressed as row
            ' PI_FirstRow + Dan and column Retu.
            With m_SpdInfo
                '-----単位フォーマット取得用(表示単位調整)
                Dim sHacchuuTani As String
                '-----重量計算用数量
                Dim dSur As Decimal
                Dim nTukisu As Integer
                '-----
                sHacchuuTani = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                ' For example, with PI_FirstRow 10 and a field whose Dan is 1 and Retu is 4, the
                ' cell read is row 11, column 4. The decimal and integer readers return typed
                ' values from the quantity and TUKISU cells.
                dSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                nTukisu = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                Call SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu).Replace("/", "")


                '1行分の表示モードの設定-----
                '-----コードや名称等未入の場合に、Tabキーで入力状態にしない 2016.11.26
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, False)
                ' Fields are set one at a time with the same row and column arithmetic. Each call
                ' passes False, so the cell cannot be entered with Tab while its code or name is
                ' still empty.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)
                ' Field 6 is locked only when gunyUSE_SOUKO is Ari; otherwise its current state is
                ' left unchanged.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                End If
                ' SUR is locked in both settings cases, unlike SOUKO_RM above.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                ' The plain and KIHON_ cost and price fields are made non-editable here. Whether
                ' they are visible is decided separately below by display setting 8.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)
                ' SIRSK_RM is locked here. Its text color is set afterward from display setting
                ' 11.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, False)
                ' Of all the fields handled here, only 25 and 29 are left editable.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, True)
                ' CHECK_MK is the only field here that has its Locked property cleared directly on
                ' the sheet cell as well as being passed to SetCellState_Editable with True.
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = False
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, True)
                ' KAZEI_RM is set last among the editable-state calls and is non-editable.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, False)

                '-----在庫数
                If g_Settei.Hyoji_ItemValue(11) = True Then
                    '-----表示
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Black
                Else
                    '-----非表示
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Transparent
                End If

                ' Read once so that fields 16, 17, 20 and 21 are always shown or hidden together.
                blnGenkaHyoji = g_Settei.Hyoji_ItemValue(8)  '値渡し
                ' NegativeRed follows the same flag so that hidden negative amounts are not shown
                ' in red. The cast throws if the cell is not a currency cell, and the catch below
                ' then reports it.
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).CellType, CurrencyCellType).NegativeRed = blnGenkaHyoji
                ' A Transparent fore color hides the value but keeps the cell and its contents in
                ' place. Switching the setting back to shown only needs Black again, with no
                ' reload of the data.
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).ForeColor = If(blnGenkaHyoji, Color.Black, Color.Transparent)
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).CellType, CurrencyCellType).NegativeRed = blnGenkaHyoji
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).ForeColor = If(blnGenkaHyoji, Color.Black, Color.Transparent)
                ' The KIHON_ cost fields only have their text color toggled. Their cell type is
                ' not cast, so the NegativeRed setting on these cells is left unchanged by this
                ' method.
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu).ForeColor = If(blnGenkaHyoji, Color.Black, Color.Transparent)
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu).ForeColor = If(blnGenkaHyoji, Color.Black, Color.Transparent)

                ' The result is set to 0 only after every step has completed. A failure anywhere
                ' above skips this line, so the caller can treat any nonzero result as an
                ' incomplete line.
                SpdSetCellState_OneLine_Ikkatu = 0
            End With
        Catch ex As Exception
            ' PO_sErrMsg is assigned only here. On success it keeps whatever value the caller
            ' passed in. On failure it holds the exception message, then a blank line, then the
            ' class and the method name.
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message ends with its class and method name.
            PO_sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function
End Class
