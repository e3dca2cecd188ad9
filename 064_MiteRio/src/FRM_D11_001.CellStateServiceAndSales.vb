' Sets, for one record of the main spread grid, which cells may be edited and how the cost cells
' are shown, in two variants with the same shape. Each cell is found from m_SpdInfo as the
' record's first row plus the field's Dan offset, at the field's Retu column. Editability mostly
' follows m_bGenkaOnlyEdit, the cost columns follow display setting 8, and SIRSK_RM follows
' setting 11. The variants differ only in SOUKO_RM, HIN_SYU_RM and SIRSK_RM: the Seibi one locks
' the first two outright, while the Hanbai one opens them under conditions and always locks
' SIRSK_RM. Both return 0 on success, or -255 with an error text.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''--------------------------------------------------------------------
    ''<Summary>
    ''セルの状態（一行ごと）
    ''</Summary>
    ''--------------------------------------------------------------------
    Private Function SpdSetCellState_OneLine_Seibi(PI_FirstRow As Integer,
                                           PI_tSpdHideFld As FRM_D11_001.typSpdHideFld,
                                           ByRef PO_sErrMsg As String) As Integer

        ' Seibi variant, where the warehouse and item-kind columns stay locked and SIRSK_RM opens
        ' only when setting 11 is on. -255 remains the result unless every step below completes,
        ' and PO_sErrMsg is written only on failure, so on success the caller's value is left as
        ' it was.
        Dim iRtn As Integer
        iRtn = -255

        Try

            With Me.m_SpdInfo

                Dim sPrevWrkBmn As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                Dim decWrkSu As Decimal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                Dim dwNISU As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                Dim sKikanTo As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu)

                sKikanTo.Replace("/", "")

                '先頭行--------------------------------------------------
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, False)
                ' True And Not m_bGenkaOnlyEdit reduces to Not m_bGenkaOnlyEdit, so the name is
                ' editable except in cost-only mode.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, True And (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)
                '倉庫利用許可区分
                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                End If
                ' Unit is editable only when the hidden DENKU_CD is not "590" and the screen is
                ' not in cost-only mode. For example, DENKU_CD "590" locks it even when
                ' m_bGenkaOnlyEdit is False.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, (PI_tSpdHideFld.DENKU_CD <> "590") AndAlso (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)
                ' Cost price and cost amount follow display setting 8 rather than
                ' m_bGenkaOnlyEdit. In cost-only mode they can therefore stay open while price,
                ' amount, remarks and the other Not m_bGenkaOnlyEdit cells close.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, g_Settei.Hyoji_ItemValue(8))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, g_Settei.Hyoji_ItemValue(8))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, (Not Me.m_bGenkaOnlyEdit))

                ' The check mark's Locked property is set directly as well as through the helper,
                ' and both take their value from m_bGenkaOnlyEdit. In cost-only mode this gives
                ' Locked True together with editable False.
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = Me.m_bGenkaOnlyEdit
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, (Not Me.m_bGenkaOnlyEdit))
                ' The supplier column needs two conditions: the screen must be outside cost-only
                ' mode and setting 11 must be on. When setting 11 is off, its text is also drawn
                ' Transparent just below, so the cell is hidden as well as locked.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, (Not Me.m_bGenkaOnlyEdit) AndAlso (g_Settei.Hyoji_ItemValue(11)))
                If g_Settei.Hyoji_ItemValue(11) = True Then
                    Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Black
                Else
                    Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Transparent
                End If

                ' When setting 8 is off, the cost cells keep their values but draw them in
                ' Transparent, and NegativeRed is cleared so negative amounts do not appear in
                ' red. The casts assume GENTANKA and GENKA use CurrencyCellType; any other cell
                ' type throws, and the function returns -255 with the earlier cells already
                ' changed.
                Dim bDispKin As Boolean
                bDispKin = g_Settei.Hyoji_ItemValue(8)
                CType(Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = bDispKin
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)
                CType(Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = bDispKin
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)
                ' The KIHON cost cells get only the colour change, with no NegativeRed update, and
                ' they stay locked whatever setting 8 says.
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)

            End With

            ' Reached only after every cell update above has succeeded.
            iRtn = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this function itself, so the message appends
            ' this class and method name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn

    End Function

    ''--------------------------------------------------------------------
    ''<Summary>
    ''セルの状態（一行ごと）
    ''</Summary>
    ''--------------------------------------------------------------------
    Private Function SpdSetCellState_OneLine_Hanbai(PI_FirstRow As Integer,
                                           PI_tSpdHideFld As FRM_D11_001.typSpdHideFld,
                                           ByRef PO_sErrMsg As String) As Integer

        ' Hanbai variant. It makes the same calls in the same order as the Seibi one, except that
        ' warehouse and item kind can open here and the supplier column cannot. The return value
        ' and error text follow the same -255/0 rule.
        Dim iRtn As Integer
        iRtn = -255

        Try

            With Me.m_SpdInfo

                Dim sPrevWrkBmn As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                Dim decWrkSu As Decimal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                Dim dwNISU As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                Dim sKikanTo As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu)

                sKikanTo.Replace("/", "")

                '先頭行--------------------------------------------------
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, False)
                ' As in the Seibi variant, this reduces to Not m_bGenkaOnlyEdit.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, True And (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)
                '倉庫利用許可区分
                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    ' Warehouse is editable only if Hin_ZAIKO_YOUHI is Need, the screen is not in
                    ' cost-only mode and HIN_SYU_BNR is below 101. For example, Need with
                    ' HIN_SYU_BNR 100 opens the cell, while 101 or above keeps it locked.
                    SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, (PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) AndAlso (Not Me.m_bGenkaOnlyEdit) AndAlso (PI_tSpdHideFld.HIN_SYU_BNR < 101))
                End If
                ' Same unit rule as the Seibi variant: DENKU_CD "590" or cost-only mode locks it.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, (PI_tSpdHideFld.DENKU_CD <> "590") AndAlso (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, False)
                ' Item kind is open here outside cost-only mode, unlike the Seibi variant, where
                ' it is always locked.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)
                ' Cost cells again follow setting 8 alone, so in cost-only mode they are the price
                ' cells that stay editable.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, g_Settei.Hyoji_ItemValue(8))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, g_Settei.Hyoji_ItemValue(8))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, (Not Me.m_bGenkaOnlyEdit))

                ' Locked and the helper's editable flag are both driven by m_bGenkaOnlyEdit, as in
                ' the Seibi variant.
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = Me.m_bGenkaOnlyEdit
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, (Not Me.m_bGenkaOnlyEdit))
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, (Not Me.m_bGenkaOnlyEdit))
                ' The supplier column is locked whatever setting 11 says. The setting only
                ' decides, below, whether its text is visible.
                SpdComm.SetCellState_Editable(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, False)
                If g_Settei.Hyoji_ItemValue(11) = True Then
                    Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Black
                Else
                    Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Transparent
                End If

                Dim bDispKin As Boolean
                bDispKin = g_Settei.Hyoji_ItemValue(8)
                ' Same hiding rule as the Seibi variant: with setting 8 off, the cost text is
                ' Transparent and negative values are not red. A cell that is not a
                ' CurrencyCellType makes the cast throw and leads to -255.
                CType(Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = bDispKin
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)
                CType(Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = bDispKin
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)
                Me.spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu).ForeColor = If(bDispKin = True, Color.Black, Color.Transparent)

            End With

            ' Set only once all updates above have run without an exception.
            iRtn = 0

        Catch ex As Exception
            ' Names this function via frame 0 of a new StackTrace, so the caller can tell which
            ' variant failed.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn

    End Function

End Class
