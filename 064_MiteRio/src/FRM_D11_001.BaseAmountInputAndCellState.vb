' Recalculates the basic amount and tax of one detail line on spd1_Main, and sets which cells of
' that line can be edited. Each routine finds the line's hidden record by reading the list index
' stored in the row's SpdHideFldLstIdx cell and looking it up in the shared m_SpdHideFldLst.
' Changes cascade: a new basic unit price updates KIHON_KIN and then the line tax, and a changed
' tax rate reruns the amount handlers. The handlers pass False for PI_RefreshTotal inside a
' cascade so that RefreshTotal runs once at the end. SpdSetCellState_OneLine picks one cell-state
' handler per line, and a failing handler reports its error text back to it.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001

    Inherits FRM_COM01_001

#Region "宣言"
#Region "定数"
#End Region

#Region "変数"



#End Region
#End Region 'Classスコープの宣言

#Region "他クラス"



	''' <summary>
	''' Computes KIHON_KIN from quantity (SUR) and KIHON_TANKA through FK22_AutoCalc_KihonKin, using
	''' the line's DENKU_CD and HIN_SYU_BNR and the customer's KNG_HSU_FL. PI_FirstRow is the grid
	''' row where the line starts, and each field's cell is found by adding its Dan offset to it and
	''' using its Retu column.
	''' </summary>
	Private Sub SpdInput_On_KihonTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)


		Dim sErrMsg As String = ""

		Dim intRow As Integer

		Dim tHide As New typSpdHideFld

		Dim bChgFl As Boolean = False


		Dim decKihonTanka As Decimal
		Dim decSur As Decimal
		Dim decKihonKin As Decimal


		Try

			' Every routine reads this index cell first because it points to the line's entry in
			' m_SpdHideFldLst.
			intRow = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
			tHide = m_SpdHideFldLst(intRow)


			decSur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
			decKihonTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu)



			FK22.FK22_AutoCalc_KihonKin(tHide.DENKU_CD, tHide.HIN_SYU_BNR, decSur, decKihonTanka, m_Toksk.KNG_HSU_FL, decKihonKin, "エラー表示する")

			' The tax step runs only when bChgFl comes back True. This method never calls
			' RefreshTotal itself, so totals are refreshed only through SpdInput_On_KihonKin.
			SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, decKihonKin, bChgFl)
			If bChgFl = True Then SpdInput_On_KihonKin(PI_FirstRow, PI_RefreshTotal)


		Catch ex As Exception
			' A stack trace built here has this method as frame 0, so the message gives the
			' exception text, a blank line, the class and the method name. The Finally block shows
			' it only when text was set, so a normal run shows nothing.
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
		Finally
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub


	''' <summary>
	''' Does no calculation of its own. It refreshes totals only when PI_RefreshTotal is True, so a
	''' call with False, as from SpdInput_On_Kazei, has no effect.
	''' </summary>
	Private Sub SpdInput_On_KihonGenka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)


		Dim sErrMsg As String = ""

		Try

			If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)

		Catch ex As Exception
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
		Finally
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub


	Private Sub SpdInput_On_KihonKin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)


		Dim sErrMsg As String = ""

		Dim intRow As Integer

		Dim tHide As New typSpdHideFld


		Try

			intRow = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
			tHide = m_SpdHideFldLst(intRow)

			'税情報計算結果を反映
			Dim decKihonKin As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu)
			' Passes the current KIHON_KIN, the target's TAX_PROC_FL, the customer's TAX_HSU_FL
			' and the line's ZEIRIT, with tHide.KIHON_ZEIOFF and KIHON_ZEI as the fields to fill.
			FK22.FK22_AutoCalc_LineZei(decKihonKin, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, tHide.ZEIRIT, tHide.KIHON_ZEIOFF, tHide.KIHON_ZEI, "エラー表示する")
			' Writes the record back at the same index so the tax fields set on tHide are kept in
			' m_SpdHideFldLst.
			m_SpdHideFldLst(intRow) = tHide

			If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)

		Catch ex As Exception
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
		Finally
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	''' <summary>
	''' Looks up the tax rate for the line's KAZEI_CD in m_KazeiAll at the tax reference date
	''' m_KjnDate.TaxKjnYmd.
	''' </summary>
	Private Sub SpdInput_On_Kazei(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)


		Dim sErrMsg As String = ""

		Dim intRow As Integer

		Dim tHide As New typSpdHideFld


		Try


			intRow = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
			tHide = m_SpdHideFldLst(intRow)


			'税率を求める
			Dim intZeirit As Integer = MDL_FK14.FK14_GetZeirit(m_KazeiAll, tHide.KAZEI_CD, m_KjnDate.TaxKjnYmd)
			' Work happens only when the rate differs. For example, a stored ZEIRIT of 8 and a
			' lookup of 10 stores 10 and reruns the four amount handlers, while equal rates go
			' straight to the total refresh.
			If intZeirit <> tHide.ZEIRIT Then
				tHide.ZEIRIT = intZeirit
				' The new rate is saved before the handlers run because SpdInput_On_KihonKin
				' rereads the record from the list and uses its ZEIRIT.
				m_SpdHideFldLst(intRow) = tHide

				'税率が変わったとき、金額を再計算して税情報を反映
				SpdInput_On_Genka(PI_FirstRow, False)
				' All four calls pass False, so totals are recomputed once at the end of this
				' method and not after each step.
				SpdInput_On_Kin(PI_FirstRow, False)
				SpdInput_On_KihonGenka(PI_FirstRow, False)
				SpdInput_On_KihonKin(PI_FirstRow, False)
			End If

			If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)

		Catch ex As Exception
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
		Finally
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

#End Region

#Region "明細Spreadイベント処理"

	''' <summary>
	''' Sets the editable state of one detail line's cells, choosing one handler from the slip and
	''' the line's hidden record.
	''' </summary>
	Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

		Dim sErrMsg As String = ""
		Dim intRow As Integer
		Dim tHide As New typSpdHideFld


		' When the grid has no rows the routine exits early; the Finally block still runs but
		' shows nothing because no message is set.
		Try

			'------------------------------------
			'明細行がなければ何もしない
			'------------------------------------
			If spd1_Main.RowCount = 0 Then Exit Sub


			'行ヘッダー情報を取得
			intRow = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
			tHide = m_SpdHideFldLst(intRow)


			With m_SpdInfo

				Dim strKyoukuCd_ForSyo As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
				Dim decSur As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
				Dim intTukisu As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu)

				Dim strKikanTo As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAN_TO).Dan, m_SpdInfo.Fld(fldId.KIKAN_TO).Retu)
				strKikanTo.Replace("/", "")

				'計上行なので直せない
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_NISSU).Dan, m_SpdInfo.Fld(fldId.IDLE_NISSU).Retu, False)
				' These cells and IDLE_NISSU above are locked for every line before any branch is
				' chosen.
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KensyuHinCd).Dan, m_SpdInfo.Fld(fldId.KensyuHinCd).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KensyuHinNm).Dan, m_SpdInfo.Fld(fldId.KensyuHinNm).Retu, False)


				' The branches are tested in order and the first match wins. A DEN_NO of
				' 999999999, or an imported slip (IMPORT_FL 1) with HIN_SYU_BNR 101 or more, goes
				' to ZeiDen even when SEIBI_FL is set. HIN_SYU_BNR 100 on an imported slip falls
				' through to the later tests.
				If m_UriNew.DEN_NO = 999999999 OrElse
				  (m_UriNew.IMPORT_FL = 1 AndAlso tHide.HIN_SYU_BNR >= 101) Then

					' A nonzero return means the handler put its error text in sErrMsg, and
					' exiting here lets the Finally block show it.
					If SpdSetCellState_OneLine_ZeiDen(PI_FirstRow, tHide, sErrMsg) <> 0 Then Exit Sub

				ElseIf tHide.SEIBI_FL > 0 AndAlso tHide.SEIBI_FL <= 102 Then   '［整備］
					' SEIBI_FL from 1 to 102 inclusive selects this branch; 0, or 103 and above,
					' goes on to the Unchin/Hanbai test.
					If SpdSetCellState_OneLine_Seibi(PI_FirstRow, tHide, sErrMsg) <> 0 Then Exit Sub

				ElseIf tHide.SEIBI_FL = FKDef.genmSeibiFl.Unchin OrElse _
						tHide.SEIBI_FL = FKDef.genmSeibiFl.Hanbai Then     '運賃、販売
					If SpdSetCellState_OneLine_Hanbai(PI_FirstRow, tHide, sErrMsg) <> 0 Then Exit Sub

				ElseIf tHide.JMEI_SEQ = 0 Then   'まだ一行もない場合、このフラグでわかる
					' JMEI_SEQ 0 is tested only after the ZeiDen, Seibi and Hanbai cases, so a
					' first line of those kinds still gets their handling.
					If SpdSetCellState_OneLine_UriStart(PI_FirstRow, tHide, sErrMsg) <> 0 Then Exit Sub


				Else


					' This branch needs both KEIZOKU_FL 1 on the slip and one of the two rent
					' lump-sum item kinds; every other line goes to JyuNormal.
					If m_UriNew.KEIZOKU_FL = 1 And _
					  (tHide.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu Or _
					   tHide.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_HigimeIkkatu) Then

						If SpdSetCellState_OneLine_Ikkatu(PI_FirstRow, tHide, sErrMsg) <> 0 Then Exit Sub

					Else

						' The return value is not checked here, but any text the handler puts in
						' sErrMsg is still shown by the Finally block.
						SpdSetCellState_OneLine_JyuNormal(PI_FirstRow, tHide, sErrMsg)

					End If

				End If

			End With


		Catch ex As Exception
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
		Finally
			If sErrMsg <> "" Then
				MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		End Try
	End Sub

	''' <summary>
	''' Locks almost every cell of the line and leaves HIN_NM1, KIN, BIKOU and CHECK_MK editable. It
	''' returns 0 on success, or -255 after an exception, with the text in PO_sErrMsg.
	''' </summary>
	Private Function SpdSetCellState_OneLine_ZeiDen(ByVal PI_FirstRow As Integer, _
																   ByVal PI_tSpdHideFld As typSpdHideFld, _
																   ByRef PO_sErrMsg As String) As Integer


		Dim intRet As Integer = -255

		Try

			With m_SpdInfo

				'消費税伝票の場合、全部見えるけど触らせない。
				Dim strKyoukuCd_ForSyo As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
				Dim decSur As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
				Dim intTukisu As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu)

				Dim strKikanTo As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAN_TO).Dan, m_SpdInfo.Fld(fldId.KIKAN_TO).Retu)
				strKikanTo.Replace("/", "")

				'------------------------------------------------------------------------

				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DENKU_RM).Dan, m_SpdInfo.Fld(fldId.DENKU_RM).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SYUKKA_RM).Dan, m_SpdInfo.Fld(fldId.SYUKKA_RM).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, True)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, False)
				' SOUKO_RM is changed only when FK01.gunyUSE_SOUKO is Ari; otherwise its current
				' state stays as it is.
				If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
					SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, False)
				End If
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANI_NM).Dan, m_SpdInfo.Fld(fldId.TANI_NM).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, True)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu, False)
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, True)


				' CHECK_MK is unlocked directly on the Spread cell and also marked editable
				' through SpdComm.
				spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(fldId.CHECK_MK).Dan, m_SpdInfo.Fld(fldId.CHECK_MK).Retu).Locked = False
				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CHECK_MK).Dan, m_SpdInfo.Fld(fldId.CHECK_MK).Retu, True)

				SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, False)

			End With


			' This line is reached only when every call above succeeds; an exception skips it and
			' leaves -255.
			intRet = 0

		Catch ex As Exception
			Dim st As New StackTrace
			Dim sf As StackFrame = st.GetFrame(0)

			' No message box is shown here; the caller SpdSetCellState_OneLine receives the text
			' through PO_sErrMsg and shows it.
			PO_sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
		End Try

		Return intRet

	End Function

#End Region


End Class
