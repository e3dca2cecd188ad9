Imports FarPoint.Win
Imports Microsoft

Partial Public Class FRM_D06_001

    Inherits FRM_COM01_001

    ''' <summary>
    ''' Resets one order line's product fields to their empty state. A line spans several sheet
    ''' rows, so each cell is addressed as PI_FirstRow plus the field's Dan offset and its Retu
    ''' column.
    ''' </summary>
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        Dim W_ERR_MSG As String = ""

        Try

            With Me.m_SpdInfo
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "")
                ' Fld(33) and Fld(6) are cleared only when warehouse use is enabled. Otherwise
                ' their contents are left untouched.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, "")
                    SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "")
                End If


                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, "")
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, 0)
                SpdComm.SetCellValue_Date(Me.spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "")
                ' Fld(43) resets to 1, not 0, unlike the other numeric fields.
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 1)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, "")
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, "")
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, "")



                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, "")
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, 0)
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu, "")
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, "")
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, 0)
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, 0)
                SpdComm.SetCellValue_Boolean(Me.spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, False)
                SpdComm.SetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu, 0)
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(65).Dan, .Fld(65).Retu, 0)
                ' Cell states are applied after every value is reset, so they reflect the cleared
                ' line.
                SpdSetCellState_OneLine(PI_FirstRow)
                ' Callers clearing many lines can pass False and recalculate totals once
                ' afterwards.
                If PI_RefreshTotal Then
                    RefreshTotal(PI_FirstRow)
                End If
            End With
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 is this method, so the message names this routine rather than where the
            ' exception arose.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            ' The message box appears only when something set W_ERR_MSG. A normal run shows
            ' nothing.
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Applies the warehouse average cost to one order line. This runs only when the line's key-in
    ''' type (Fld(62)) is 12. The product cost in Fld(16) is rewritten only for denku codes 410 and
    ''' 420 and for product groups that reach the Is &lt; 101 branch.
    ''' </summary>
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        Dim W_ERR_MSG As String = ""
        Dim W_Ret As Boolean

        Try

            With Me.m_SpdInfo
                Dim D_PreK_Str As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)        '電区ｺｰﾄﾞ
                Dim W_DenkuIdx As Integer = FK07.FK07_GetDenkuIdx(Me.m_DenkuJyuAll, D_PreK_Str)

                Dim W_SIRE_CD As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu)
                Dim W_SOUKO_CD As String = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)

                Dim W_HIN_SYU_BNR As FKDef.genmHinSyuBnr = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu)
                Dim W_NOHIN_KJN_DT As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)
                Dim W_KEYIN_KBN As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu)
                Dim W_SUURYO_GEN As Decimal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu)

                If W_KEYIN_KBN = 12 Then
                    Dim W_Tnk As Decimal = 0

                    ' Exit Sub still runs the Finally block, so an error message that
                    ' FK11_CalcSoukoAvgTnk put into W_ERR_MSG is shown before the routine leaves.
                    If FK11.FK11_CalcSoukoAvgTnk(0, W_SIRE_CD, W_SOUKO_CD, Me.m_KjnDate.GenkaKjnYmd, W_Tnk, W_ERR_MSG) = -255 Then Exit Sub

                    ' The average cost is stored in Fld(65) even when the denku or product group
                    ' later skips the cost update. W_Ret gates every following step.
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(65).Dan, .Fld(65).Retu, W_Tnk, W_Ret)
                    If W_Ret Then
                        If D_PreK_Str = "410" OrElse D_PreK_Str = "420" Then
                            Select Case W_HIN_SYU_BNR
                                ' Messon is matched first and does nothing, so it never falls into
                                ' the Is < 101 branch below even if its value is under 101.
                                Case FKDef.genmHinSyuBnr.Messon
                                Case Is < 101
                                    Dim W_K001_V1010 As Decimal
                                    ' A zero average cost falls back to the value in Fld(63). That
                                    ' field is reset to 0 when the product is cleared.
                                    If W_Tnk <> 0 Then
                                        W_K001_V1010 = W_Tnk
                                    Else
                                        W_K001_V1010 = W_SUURYO_GEN
                                    End If
                                    ' Math.Abs drops any incoming sign, so the result's sign comes
                                    ' only from TANKA_FUGO. For example, -1200 with TANKA_FUGO -1
                                    ' gives -1200, and 1200 with TANKA_FUGO 1 gives 1200.
                                    W_K001_V1010 = Math.Abs(W_K001_V1010) * Me.m_DenkuJyuAll(W_DenkuIdx).TANKA_FUGO
                                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, W_K001_V1010, W_Ret)
                                    If W_Ret Then
                                        ' Cost-driven recalculation runs only after the new cost
                                        ' was written, and totals follow the caller's
                                        ' PI_RefreshTotal.
                                        SpdInput_On_GenTanka(PI_FirstRow, PI_RefreshTotal)
                                    End If
                            End Select
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            W_ERR_MSG = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
End Class
