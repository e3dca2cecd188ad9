' Sets which cells of one logical record in the main spread grid can be edited and how its cost
' cells are shown. The record spans several physical rows, so each cell is found from the record's
' first row plus the field's Dan offset and the field's Retu column in m_SpdInfo. Editability
' depends on the shared m_bGenkaOnlyEdit flag, on whether the row's HIN_CD cell is blank, on
' DENKU_CD in the passed hidden-field record, on gunyUSE_SOUKO, on g_Settei display items 8 and
' 11, and on m_UriNew's KESSAN_SETL_YMD. The function returns 0 on success, or -255 with text in
' PO_sErrMsg when an exception occurs.
Option Strict On
Option Explicit On

Imports VBReport.Viewer.v10
Imports VBReport.Document.v10
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region "埠頭入力 スプレッド表示"

    ''' <summary>
    ''' 1行分のセルの書式等を設定します。
    ''' </summary>
    Private Function SpdSetCellState_OneLine_UriStart(ByVal PI_FirstRow As Integer, ByVal PI_tSpdHideFld As typSpdHideFld, ByRef PO_sErrMsg As String) As Integer

        Dim sDenKbn As String
        Dim lSuryo As Decimal
        Dim lTukisu As Integer
        Dim sKikanTo As String
        Dim bNegativeRed As Boolean

        ' The result stays -255 if anything in the Try block throws, because only the last step
        ' sets 0, so callers can tell success by comparing with 0.
        SpdSetCellState_OneLine_UriStart = -255    'エラーで初期化

        Try

            With m_SpdInfo

                ' The HIN_CD cell's text decides the main branch below. Rows are addressed
                ' relative to the record, so with PI_FirstRow 10 and a field Dan of 1 the cell
                ' read is row 11, at that field's Retu column.
                sDenKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                lSuryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                lTukisu = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)

                sKikanTo = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu)
                sKikanTo.Replace("/", "")

                ' SYUKKA_RM, TUKISU and the four KIHON cells are locked on every row, whatever the
                ' flags or codes are.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, False)

                ' DENKU_RM and BIKOU are editable only when m_bGenkaOnlyEdit is False. For codes
                ' 510/520, DENKU_RM can be locked again further down.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, Not m_bGenkaOnlyEdit)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)

                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, Not m_bGenkaOnlyEdit)

                ' The check-mark cell gets its Locked flag set directly as well as through the
                ' helper. Both take their value from m_bGenkaOnlyEdit, so a True flag locks the
                ' cell either way.
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = m_bGenkaOnlyEdit
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, Not m_bGenkaOnlyEdit)

                ' Because of Trim, a code made only of spaces counts as blank. On a blank row
                ' nearly every cell is locked, and only HIN_CD or HIN_NM1 can open.
                If Trim(sDenKbn) = "" Then

                    Select Case PI_tSpdHideFld.DENKU_CD
                        ' For the eight listed codes, HIN_CD opens and HIN_NM1 is locked. Any
                        ' other DENKU_CD, including an empty one, does the reverse. For example,
                        ' "510" with m_bGenkaOnlyEdit False gives an editable HIN_CD and a locked
                        ' HIN_NM1.
                        Case "510", "520", "511", "521", "512", "522", "513", "523"
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, Not m_bGenkaOnlyEdit)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, False)
                        Case Else
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, Not m_bGenkaOnlyEdit)
                    End Select

                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)

                    ' SOUKO_RM is changed only when gunyUSE_SOUKO equals Ari. Otherwise it keeps
                    ' whatever state it already had.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                    End If

                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, False)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, False)

                Else

                    ' When the row has a code, the basic item and amount cells open unless
                    ' m_bGenkaOnlyEdit is set.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, Not m_bGenkaOnlyEdit)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, Not m_bGenkaOnlyEdit)
                    ' KIKAKU needs both Hin_TANPIN_FL and the absence of genka-only mode.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_tSpdHideFld.Hin_TANPIN_FL AndAlso Not m_bGenkaOnlyEdit)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, Not m_bGenkaOnlyEdit)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, Not m_bGenkaOnlyEdit)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, Not m_bGenkaOnlyEdit)
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, Not m_bGenkaOnlyEdit)
                    ' SIRSK_RM also needs display item 11. The same item decides below whether
                    ' this cell's text is visible.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, Not m_bGenkaOnlyEdit AndAlso g_Settei.Hyoji_ItemValue(11))
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, Not m_bGenkaOnlyEdit)

                    ' A DENKU_CD that matches none of the four pairs falls through with no Case.
                    ' In that case SOUKO_RM, HIN_SYU_RM, HAIT_KBN_NM, NISSU, GENTANKA and GENKA
                    ' keep their previous state.
                    Select Case PI_tSpdHideFld.DENKU_CD

                        Case "510", "520"

                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                ' SOUKO_RM opens only when the item's Hin_ZAIKO_YOUHI equals Need
                                ' and genka-only mode is off.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, (PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) AndAlso (Not m_bGenkaOnlyEdit))
                            End If

                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, Not m_bGenkaOnlyEdit)

                            ' HAIT_KBN_NM opens unless HIN_SYU_BNR equals Messon, and it still
                            ' needs genka-only mode to be off.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, (PI_tSpdHideFld.HIN_SYU_BNR <> FKDef.genmHinSyuBnr.Messon) AndAlso (Not m_bGenkaOnlyEdit))

                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)

                            ' GENTANKA and GENKA follow display item 8 alone and ignore
                            ' m_bGenkaOnlyEdit, so they stay editable in genka-only mode when item
                            ' 8 is on. The same item controls whether these cells are visible
                            ' further down.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, g_Settei.Hyoji_ItemValue(8))
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, g_Settei.Hyoji_ItemValue(8))

                            ' This block must come after the settings above because it overrides
                            ' them. A non-blank KESSAN_SETL_YMD locks DENKU_RM, SOUKO_RM,
                            ' HIN_SYU_RM and HAIT_KBN_NM, and it locks SOUKO_RM even when
                            ' gunyUSE_SOUKO is not Ari. Only codes 510/520 make this check.
                            If m_UriNew.KESSAN_SETL_YMD.Trim <> "" Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, False)
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                            End If

                        ' This pair differs from 510/520 in two ways: HAIT_KBN_NM is always
                        ' locked, and the KESSAN_SETL_YMD check is not made.
                        Case "511", "521"

                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, (PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) AndAlso (Not m_bGenkaOnlyEdit))
                            End If

                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, Not m_bGenkaOnlyEdit)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, g_Settei.Hyoji_ItemValue(8))
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, g_Settei.Hyoji_ItemValue(8))

                        Case "512", "522"

                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, (PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) AndAlso (Not m_bGenkaOnlyEdit))
                            End If

                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, Not m_bGenkaOnlyEdit)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                            ' This is the only pair where NISSU can open. Its cost cells are
                            ' locked whatever display item 8 says.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, Not m_bGenkaOnlyEdit)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)

                        Case "513", "523"

                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                ' For this pair, SOUKO_RM is locked regardless of Hin_ZAIKO_YOUHI.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                            End If

                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, Not m_bGenkaOnlyEdit)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)

                    End Select

                End If

                'フォントーカラー指定
                If g_Settei.Hyoji_ItemValue(11) Then
                    ' A transparent fore colour hides the cell's text while the cell itself stays
                    ' in the grid, so display item 11 shows or hides SIRSK_RM values.
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = System.Drawing.Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = System.Drawing.Color.Transparent
                End If

                ' Display item 8 controls both red negatives and the visibility of the four cost
                ' cells, so these cells show or hide together.
                bNegativeRed = g_Settei.Hyoji_ItemValue(8)

                ' The CType cast throws if the cell is not a CurrencyCellType. Control then goes
                ' to the Catch block and the function returns -255.
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).CellType, CurrencyCellType).NegativeRed = bNegativeRed
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).ForeColor = If(bNegativeRed, System.Drawing.Color.Black, System.Drawing.Color.Transparent)

                CType(spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).CellType, CurrencyCellType).NegativeRed = bNegativeRed
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).ForeColor = If(bNegativeRed, System.Drawing.Color.Black, System.Drawing.Color.Transparent)

                ' The two KIHON cost cells get only the visibility colour and do not get the
                ' NegativeRed setting.
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu).ForeColor = If(bNegativeRed, System.Drawing.Color.Black, System.Drawing.Color.Transparent)

                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu).ForeColor = If(bNegativeRed, System.Drawing.Color.Black, System.Drawing.Color.Transparent)

            End With

            ' This line is reached only after every step above has succeeded.
            SpdSetCellState_OneLine_UriStart = 0

        Catch ex As Exception

            ' A StackTrace created inside this method has this method as frame 0, so the message
            ' names its declaring class and the method name. The error is handed back through
            ' PO_sErrMsg and is not rethrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name()

        End Try

    End Function

#End Region


End Class
