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
        Dim IPPR As Boolean
        ' Stays -255 unless every step below completes, so a partly prepared line still reports
        ' failure.
        SpdSetCellState_OneLine_Ikkatu = -255
        Try
            With m_SpdInfo
                '-----単位フォーマット取得用(表示単位調整)
                Dim sHacchuuTani As String
                '-----重量計算用数量
                Dim dSiyouryou As Decimal
                Dim nHacchusu As Integer
                '-----
                sHacchuuTani = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)
                dSiyouryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                nHacchusu = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu)
                Call SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu).Replace("/", "")


                '1行分の表示モードの設定-----
                '-----コードや名称等未入の場合に、Tabキーで入力状態にしない 2016.11.26
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)
                ' Field 6 is locked only when gunyUSE_SOUKO is Ari; otherwise its current state is
                ' left unchanged.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)
                End If
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)
                ' Of all the fields handled here, only 25 and 29 are left editable.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, True)
                spd1_Main.Cells(PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu).Locked = False
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, True)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, False)

                '-----在庫数
                If g_Settei.Hyoji_ItemValue(11) = True Then
                    '-----表示
                    spd1_Main.Cells(PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu).ForeColor = Color.Black
                Else
                    '-----非表示
                    spd1_Main.Cells(PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu).ForeColor = Color.Transparent
                End If

                ' Read once so that fields 16, 17, 20 and 21 are always shown or hidden together.
                IPPR = g_Settei.Hyoji_ItemValue(8)  '値渡し
                ' NegativeRed follows the same flag so that hidden negative amounts are not shown
                ' in red. The cast throws if the cell is not a currency cell, and the catch below
                ' then reports it.
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu).CellType, CurrencyCellType).NegativeRed = IPPR
                spd1_Main.Cells(PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu).ForeColor = If(IPPR, Color.Black, Color.Transparent)
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu).CellType, CurrencyCellType).NegativeRed = IPPR
                spd1_Main.Cells(PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu).ForeColor = If(IPPR, Color.Black, Color.Transparent)
                spd1_Main.Cells(PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu).ForeColor = If(IPPR, Color.Black, Color.Transparent)
                spd1_Main.Cells(PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu).ForeColor = If(IPPR, Color.Black, Color.Transparent)

                SpdSetCellState_OneLine_Ikkatu = 0
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message ends with its class and method name.
            PO_sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function
End Class
