' Sets which cells of one multi-row record in the spd1_Main grid can be edited, and how some of
' them are drawn, using only values already stored in that record's cells. The record starts at
' sheet row PI_FirstRow. Each field is found through m_SpdInfo.Fld, which gives a row offset (Dan)
' and a column (Retu). First it reads the deciding cells. It then makes a few cells editable for
' every record and branches on whether HIN_CD is blank and on the DENKU_CD code ("C10", "C12" or
' "C13"). After the branches, text colours follow the g_Settei display settings 9, 13 and 16, and
' if LOSS_FL is set, SpdInput_On_LossChk is called last.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Public Class FRM_D01_001
	Inherits MiteRio.FRM_COM01_001  '画面共通を継承
#Region "一覧表：Spread 関連処理"
	''' <summary>
	''' SPREADセルのﾛｯｸ・色 設定(初期表示時)
	''' </summary>
	''' <param name="PI_FirstRow">行No ｽﾀｰﾄ位置</param>
	''' <remarks></remarks>
	Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

		' Collects the error text built in Catch; Finally shows a warning only when it is
		' non-empty, so a normal run or the early exit on an empty grid shows nothing.
		Dim strPrg As String = ""

        ' Holds the DENKU_CD cell text; exact comparisons with "C10", "C12" and "C13" below pick
        ' the branch, so any other code, including blank or differently padded text, matches none
        ' of them.
        Dim strHincd As String
        ' With Option Strict Off, these enum variables take the Integer and Boolean results of the
        ' SpdComm getters by implicit conversion, so they can be compared with FKDef members and
        ' with the literal 101.
        Dim udtHBnrKB As FKDef.genmHinSyuBnr
        Dim udtYouhi As FKDef.genmZaikoYouhi
        Dim udtHinTanpinFl As Boolean
        Dim udtTasyaFL As FKDef.genmJisyaTasyaFl
        Dim blnAzukariLose As Boolean
        ' Holds the HENK_YMD cell text; a non-empty value keeps TUKISU and NISSU locked in the
        ' "C10" branch even for the matching kinds.
        Dim ufldType As String = ""

		Try
			' An empty grid has no record to address, so the method leaves here; Finally still
			' runs but shows nothing because strPrg is empty.
			If spd1_Main.RowCount = 0 Then Exit Sub

			' Every cell address below is PI_FirstRow plus the field's Dan offset, with Retu as
			' the column; for example, with PI_FirstRow = 6 and a field whose Dan is 1, the cell
			' is on sheet row 7.
			With m_SpdInfo

				' All deciding values are read before any cell state changes, so the rules below
				' see the record as it was when the method was called.
				blnAzukariLose = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu)  '預かり品数量ﾛｽ 
                strHincd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                ' The HIN_CD text decides the top-level branch: blank takes the first branch, and
                ' anything non-blank after Trim takes the Else branch.
                Dim strHinsyuBnr As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                udtHBnrKB = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                udtYouhi = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu)
                udtHinTanpinFl = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_TANPIN_FL).Dan, .Fld(fldId.Hin_TANPIN_FL).Retu)
                udtTasyaFL = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_JISYA_TASYA_FL).Dan, .Fld(fldId.Hin_JISYA_TASYA_FL).Retu)
                ufldType = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                ' DENKU_RM, BIKOU and CHECK_MK are made editable for every record before the
                ' branches, and none of the branches change them afterwards.
                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, True)
                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, True)

                ' 2016/02/05 check mark made editable: STR
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = False
                ' CHECK_MK gets Locked = False set directly as well as the SpdComm call, like
                ' LOSS_FL and JYU_SUMI_FL below.
                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, True)
                ' 2016/02/05 check mark made editable: END


                If Trim(strHinsyuBnr) = "" Then
                    '【SPREADの色変更】
                    If strHincd = "C10" OrElse strHincd = "C12" OrElse strHincd = "C13" Then
                        ' With HIN_CD blank and a code of "C10", "C12" or "C13", LOSS_FL,
                        ' JYU_SUMI_FL and HIN_CD are opened and HIN_NM1 is closed.
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu, True)
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, False)
                    Else
                        'その他の場合
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu).Locked = True
                        ' For any other code, or a blank code, the pattern is reversed: LOSS_FL,
                        ' JYU_SUMI_FL and HIN_CD are locked and HIN_NM1 is opened instead.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu, False)
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu).Locked = True
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, True)
                    End If

                    ' When HIN_CD is blank, every remaining detail cell is set not editable
                    ' whatever the code, so the kind, stock and rental values read above are not
                    ' used on this path.
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)

                    ' SOUKO_RM is touched only when FK01.gunyUSE_SOUKO equals Ari; otherwise this
                    ' method leaves its state as it was, and the same holds in the branches below.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, False)

                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, False)

                Else
                    ' With HIN_CD filled, these seven cells are opened for every code, before the
                    ' per-code rules below.
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, True)


                    ' Only the three listed codes set the remaining cells; for any other code
                    ' LOSS_FL, JYU_SUMI_FL, KIKAKU, SOUKO_RM and the date, quantity and cost cells
                    ' keep whatever state they already had.
                    If strHincd = "C10" Then
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu, True)
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu, True)
                        ' KIKAKU follows the Hin_TANPIN_FL value read from the record, so a False
                        ' flag locks it.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, udtHinTanpinFl)
                        ' SOUKO_RM opens only when Hin_ZAIKO_YOUHI equals Need, and only if the
                        ' gunyUSE_SOUKO check allows the call at all.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, udtYouhi = FKDef.genmZaikoYouhi.Need)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, True)
                        ' HENK_YMD needs both a HIN_SYU_BNR value of at least 101 and display
                        ' setting 9; for example, 120 with the setting on opens it, while 50 keeps
                        ' it locked whatever the setting.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, (udtHBnrKB >= 101 AndAlso g_Settei.Hyoji_ItemValue(9)))
                        ' HAIT_KBN_NM is editable for every HIN_SYU_BNR value except Messon.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, udtHBnrKB <> FKDef.genmHinSyuBnr.Messon)

                        ' TUKISU opens only for Rent_TukigimeOnly or Rent_TukigimeHiwariNew with
                        ' an empty HENK_YMD; every other kind keeps the initial False.
                        Dim bHostTanka As Boolean = False
                        If udtHBnrKB = FKDef.genmHinSyuBnr.Rent_TukigimeOnly OrElse udtHBnrKB = FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                            If ufldType <> "" Then
                                bHostTanka = False
                            Else
                                bHostTanka = True
                            End If
                        End If
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, bHostTanka)

                        ' NISSU opens only for Rent_HigimeIkkatu, Rent_Higime or
                        ' Rent_TukigimeHiwariNew with an empty HENK_YMD; for example, Rent_Higime
                        ' with a date already in HENK_YMD stays locked.
                        Dim bHostOrderTanka As Boolean = False
                        Select Case udtHBnrKB
                            Case FKDef.genmHinSyuBnr.Rent_HigimeIkkatu,
                                 FKDef.genmHinSyuBnr.Rent_Higime,
                                 FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                                If ufldType <> "" Then
                                    bHostOrderTanka = False
                                Else
                                    bHostOrderTanka = True
                                End If
                        End Select
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, bHostOrderTanka)

                        ' HOSYO_NISSU depends on m_Toksk rather than on HENK_YMD: it opens for
                        ' Rent_Higime or Rent_TukigimeHiwariNew unless HOSYO_SEIQ_FL equals
                        ' inValid.
                        Dim bTehai As Boolean = False
                        If udtHBnrKB = FKDef.genmHinSyuBnr.Rent_Higime OrElse udtHBnrKB = FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                            If m_Toksk.HOSYO_SEIQ_FL <> FKDef.genmHosyoSeqFl.inValid Then
                                bTehai = True
                            End If
                        End If
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, bTehai)

                        ' GENTANKA and GENKA follow display setting 13 alone; the KIHON_ cost
                        ' cells also need a value of at least 101, and KIHON_TANKA and KIHON_KIN
                        ' need only that value.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, g_Settei.Hyoji_ItemValue(13))
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, g_Settei.Hyoji_ItemValue(13))
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, (udtHBnrKB >= 101 AndAlso g_Settei.Hyoji_ItemValue(13)))
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, (udtHBnrKB >= 101 AndAlso g_Settei.Hyoji_ItemValue(13)))
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, (udtHBnrKB >= 101))
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, (udtHBnrKB >= 101))

                        ' SIRSK_RM opens when the kind is below 101 or the item is Tasya, and
                        ' display setting 16 is on; for example, 150 with Tasya and the setting on
                        ' opens it, while 150 without Tasya does not. Or evaluates both sides,
                        ' which has no effect here.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, (udtHBnrKB < 101 Or udtTasyaFL = FKDef.genmJisyaTasyaFl.Tasya) AndAlso g_Settei.Hyoji_ItemValue(16))
                    ElseIf strHincd = "C12" Then
                        ' "C12" opens the same flags and HIN_SYU_RM as "C10", lets SOUKO_RM follow
                        ' the stock value, and locks every date, quantity and cost cell.
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu, True)
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, udtYouhi = FKDef.genmZaikoYouhi.Need)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, False)
                    ElseIf strHincd = "C13" Then
                        ' "C13" matches "C12" except that SOUKO_RM is always locked and SIRSK_RM
                        ' follows display setting 16.
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu, True)
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.JYU_SUMI_FL).Dan, .Fld(fldId.JYU_SUMI_FL).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, False)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, g_Settei.Hyoji_ItemValue(16))
                    End If
                End If


                ' The colour rules below run after the branches for every record, so a cell hidden
                ' by a setting is drawn with transparent text even if a branch left it editable.
                If g_Settei.Hyoji_ItemValue(9) Then
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu).ForeColor = Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu).ForeColor = Color.Transparent
                End If

                If g_Settei.Hyoji_ItemValue(16) Then
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Black
                Else
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu).ForeColor = Color.Transparent
                End If

                ' The casts below expect GENTANKA and GENKA to have a CurrencyCellType. Any other
                ' cell type, or none, raises an exception that the Catch turns into a warning
                ' message, and the later colour steps and the loss check are then skipped.
                Dim bHinritu As Boolean = g_Settei.Hyoji_ItemValue(13)

                '歩留前工程ロス金額設定
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).CellType, CurrencyCellType).NegativeRed = bHinritu
                ' The same setting both hides or shows the text and turns off or on the red
                ' display of negative amounts, so a hidden negative value is not shown in red.
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu).ForeColor = (If(bHinritu, Color.Black, Color.Transparent))
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).CellType, CurrencyCellType).NegativeRed = bHinritu
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu).ForeColor = (If(bHinritu, Color.Black, Color.Transparent))

                '歩りロス金額設定
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu).ForeColor = (If(bHinritu, Color.Black, Color.Transparent))
                spd1_Main.Cells(PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu).ForeColor = (If(bHinritu, Color.Black, Color.Transparent))

                ' This call comes after every other change, so whatever SpdInput_On_LossChk sets
                ' for the record is not overwritten by this method; the flag it depends on was
                ' read before any state changed.
                If blnAzukariLose Then Call SpdInput_On_LossChk(PI_FirstRow)   '預かり品数量ﾛｽの歩留返上時

            End With

		Catch ex As Exception
			' Frame 0 of a new StackTrace is this method, so the message names this class and
			' method along with the exception text.
			Dim currentFrame As StackFrame = New StackTrace().GetFrame(0)
			strPrg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod.ReflectedType.ToString & vbCrLf & currentFrame.GetMethod.Name
		Finally
			' Errors are reported here instead of being rethrown, so a caller continues after a
			' failure with the record's cells only partly updated.
			If strPrg <> "" Then MessageBox.Show(strPrg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
		End Try
	End Sub
#End Region
End Class
