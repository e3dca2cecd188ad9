Imports FarPoint.Win.Spread

''' <summary>
''' Detail spreads whose record spans DanSuu sheet rows: each field (Fld) sits at its Dan (row within the record)
''' and Retu (column), with spans, a named cell style and the value a new row starts with.
''' </summary>
Public Module SpdComm2

    Public Enum cellBorderType
        None = 0
        Meisai_Top = 1
    End Enum

    Public Enum SearchDirection
        Up
        Down
        Left
        Right
        NextEditableNoSkip
    End Enum

    Public Structure gtypSpdFldInfo
        Public Nm As String
        Public Dan, Retu, RowSpan, ColSpan As Integer
        Public IsDisp, IsSkip, CanEditAsNewRow, IsYuko As Boolean
        Public CellStyleNm As String
        Public ValueAsNewRow As Object

        Public Sub Initialize()
            Nm = "" : Dan = 0 : Retu = 0 : RowSpan = 1 : ColSpan = 1
            IsDisp = True : IsSkip = False : CanEditAsNewRow = True : IsYuko = True
            CellStyleNm = "" : ValueAsNewRow = Nothing
        End Sub
    End Structure

    Public Structure gtypSpdInfo
        Public DanSuu, ColCnt_Dsp, ColCnt_All, FldCnt_Dsp, FldCnt_All As Integer
        Public Fld() As gtypSpdFldInfo
        Public BlankCellStyleNm As String
        Public BlankCellValue As Object
    End Structure

    ''' <summary>Inserts one record (DanSuu rows) at PI_Row: blank cells first, then each field's style, spans, lock, editable state (SpdComm.GetCellState_Editable) and new-row value.</summary>
    Public Sub AddNewRow(ByRef PI_Info As gtypSpdInfo, ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Border As cellBorderType,
                         Optional ByVal PI_RowHeader As String = Nothing)
        With PI_Sheet
            .AddRows(PI_Row, PI_Info.DanSuu)
            For c As Integer = 0 To .ColumnCount - 1
                For d As Integer = 0 To PI_Info.DanSuu - 1
                    .Cells(PI_Row + d, c).StyleName = PI_Info.BlankCellStyleNm
                    .Cells(PI_Row + d, c).Value = PI_Info.BlankCellValue
                    .Cells(PI_Row + d, c).Locked = True
                Next
                If PI_Border = cellBorderType.Meisai_Top Then
                    .Cells(PI_Row, c).Border = New FarPoint.Win.ComplexBorder(Nothing, New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine), Nothing, Nothing)
                End If
            Next
            For Each f As gtypSpdFldInfo In PI_Info.Fld
                With .Cells(PI_Row + f.Dan, f.Retu)
                    .StyleName = f.CellStyleNm
                    .RowSpan = Math.Max(f.RowSpan, 1)
                    .ColumnSpan = Math.Max(f.ColSpan, 1)
                    .Locked = Not f.CanEditAsNewRow
                    .Tag = If(f.CanEditAsNewRow, CInt(SpdComm.enmCellStateBit.Editable), 0)
                    .Value = f.ValueAsNewRow
                End With
            Next
            If PI_RowHeader IsNot Nothing Then .RowHeader.Cells(PI_Row, 0).Value = PI_RowHeader
        End With
    End Sub

    ''' <summary>Field at a sheet cell (covering spans): PO_FldIdx gets its index in Fld (-1 when none), PO_RecRow the first sheet row of the record the row belongs to.</summary>
    Public Sub GetSpdFldIdx(ByRef PI_Info As gtypSpdInfo, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByRef PO_FldIdx As Integer, ByRef PO_RecRow As Integer)
        PO_FldIdx = -1
        PO_RecRow = PI_Row - PI_Row Mod Math.Max(PI_Info.DanSuu, 1)
        Dim dan As Integer = PI_Row Mod Math.Max(PI_Info.DanSuu, 1)
        For i As Integer = 0 To PI_Info.Fld.Length - 1
            With PI_Info.Fld(i)
                If dan >= .Dan AndAlso dan < .Dan + Math.Max(.RowSpan, 1) AndAlso PI_Col >= .Retu AndAlso PI_Col < .Retu + Math.Max(.ColSpan, 1) Then
                    PO_FldIdx = i
                    Exit Sub
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' The cell to move to from (PI_Row, PI_Col): Up/Down/Left/Right go to the nearest shown field that way;
    ''' NextEditableNoSkip goes forward (field by field, then record by record) to the next shown field marked editable
    ''' (SpdComm.GetCellState_Editable) that is not IsSkip.
    ''' Where there is none the outputs stay at the current cell.
    ''' </summary>
    Public Sub SearchNextCell(ByRef PI_Info As gtypSpdInfo, ByRef PI_Sheet As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer,
                              ByVal PI_Direction As SearchDirection, ByRef PO_NextRow As Integer, ByRef PO_NextCol As Integer)
        Dim dsu As Integer = Math.Max(PI_Info.DanSuu, 1)
        Dim cur, rec As Integer
        PO_NextRow = PI_Row : PO_NextCol = PI_Col
        GetSpdFldIdx(PI_Info, PI_Row, PI_Col, cur, rec)
        If cur < 0 Then Exit Sub
        rec \= dsu
        Dim f As gtypSpdFldInfo = PI_Info.Fld(cur)
        Dim best As Integer = -1, bestRow As Integer = 0, bestKey As Integer = Integer.MaxValue
        Dim recCnt As Integer = PI_Sheet.RowCount \ dsu
        For r As Integer = Math.Max(rec - 1, 0) To If(PI_Direction = SearchDirection.NextEditableNoSkip, recCnt - 1, Math.Min(rec + 1, recCnt - 1))
            For i As Integer = 0 To PI_Info.Fld.Length - 1
                Dim g As gtypSpdFldInfo = PI_Info.Fld(i)
                If Not g.IsDisp OrElse (r = rec AndAlso i = cur) Then Continue For
                Dim row As Integer = r * dsu + g.Dan, key As Integer = -1
                Dim overlap As Boolean = g.Retu < f.Retu + Math.Max(f.ColSpan, 1) AndAlso f.Retu < g.Retu + Math.Max(g.ColSpan, 1)
                Select Case PI_Direction
                    Case SearchDirection.Left : If row = PI_Row AndAlso g.Retu < f.Retu Then key = f.Retu - g.Retu
                    Case SearchDirection.Right : If row = PI_Row AndAlso g.Retu > f.Retu Then key = g.Retu - f.Retu
                    Case SearchDirection.Up : If row < PI_Row AndAlso overlap Then key = PI_Row - row
                    Case SearchDirection.Down : If row > PI_Row AndAlso overlap Then key = row - PI_Row
                    Case SearchDirection.NextEditableNoSkip
                        Dim pos As Integer = (r - rec) * PI_Info.Fld.Length + i - cur
                        If pos > 0 AndAlso Not g.IsSkip AndAlso SpdComm.GetCellState_Editable(PI_Sheet, row, g.Retu) Then key = pos
                End Select
                If key >= 0 AndAlso key < bestKey Then best = i : bestRow = row : bestKey = key
            Next
        Next
        If best >= 0 Then PO_NextRow = bestRow : PO_NextCol = PI_Info.Fld(best).Retu
    End Sub
End Module
