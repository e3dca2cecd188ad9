' Fills and formats the tax summary sheet, draws grid borders, copies search conditions between
' the screen controls and the shared MDL_LU01_Main.m_Joken, and sets button and panel state for
' each screen mode. It also handles the sheet's re-sort and double-click events and the F9 export.
' A double-click on a detail row starts the separate sales-entry program for that sales number,
' then polls the active-program table through ReadPgHandle until that program registers a window
' handle. F9 refreshes m_Joken from the screen, fetches export data through CellDefinitions,
' writes template and data files to the temp folder and runs an Excel macro with their paths. Most
' methods catch exceptions, build a message from the exception text and the catching method, and
' show it in a message box from their Finally block.
Imports DbDefinitions

Partial Public Class SalesDetailForm
	Inherits FRM_COM01_001

#Region "定数定義"

	'出力用のテンプレートファイル名

	'出力用のデータファイル名
#End Region

#Region "メンバー変数"
	''所在モード

	''アクティブな売上入力画面の権限区分

	' 起動するPGのパス

	'吐き出し表と合計表のシートビュー

	'伝票、納品先、企業、会社、部門、担当者毎の集計データ格納用

#End Region

#Region "コントロール"
#End Region

	''------------------------------------------------------------------
	''   合計表（税）を表示する関数
	''------------------------------------------------------------------
	Private Function ShowDataGokei_Zei() As Integer

		' strMsg doubles as the error flag: the Finally block shows a message box only when it is
		' non-empty, so a successful run leaves it blank.
		Dim strMsg As String = ""                           'エラーメッセージ退避領域

		' The return code defaults to -255 and becomes 0 only when every formatting step below
		' finishes; an exception leaves -255 for the caller.
		ShowDataGokei_Zei = -255
		Try
			' Clearing the row count before binding drops rows from an earlier display; the sheet
			' then takes its rows from table 0 of _dataSet, and the first subtotal group is reset
			' on each redisplay.
			m_shtSum_Zei.RowCount = 0
			_subtotalGroups(0).Initialize()
			Dim shtSum As DataTable = _dataSet.Tables(0)
			m_shtSum_Zei.DataSource = _dataSet.Tables(0)
			m_shtSum_Zei.ColumnHeader.Rows(0).Height = 21


			' Key 1's header always shows the chosen sort item text. Keys 2 and 3 are optional: an
			' empty text hides both their columns. For example, Key(2) = "" with Key(3) = "x"
			' shows only the key 1 and key 3 columns.
			m_shtSum_Zei.ColumnHeader.Cells(0, enmGokeiZei.Key1Cd).Text = MDL_LU01_Main.m_Joken.Key(1)				''Key(1)
			If MDL_LU01_Main.m_Joken.Key(2) = "" Then																						'Key(2)と(3)に入力がある場合だけ項目名を設定する
				m_shtSum_Zei.Columns(enmGokeiZei.Key2Cd).Visible = False																					''Key(2)項目名
				m_shtSum_Zei.Columns(enmGokeiZei.Key2Rm).Visible = False																					''Key(2)コード
			Else
				m_shtSum_Zei.Columns(enmGokeiZei.Key2Cd).Visible = True																					''Key(2)項目名
				m_shtSum_Zei.Columns(enmGokeiZei.Key2Rm).Visible = True																					''Key(2)コード
				m_shtSum_Zei.ColumnHeader.Cells(0, enmGokeiZei.Key2Cd).Text = MDL_LU01_Main.m_Joken.Key(2)				'Key(2)項目名
			End If
			If MDL_LU01_Main.m_Joken.Key(3) = "" Then																						'Key(2)と(3)に入力がある場合だけ項目名を設定する
				m_shtSum_Zei.Columns(enmGokeiZei.Key3Cd).Visible = False																					''Key(3)項目名
				m_shtSum_Zei.Columns(enmGokeiZei.Key3Rm).Visible = False																					''Key(3)コード
			Else
				m_shtSum_Zei.Columns(enmGokeiZei.Key3Cd).Visible = True																					''Key(3)項目名
				m_shtSum_Zei.Columns(enmGokeiZei.Key3Rm).Visible = True																					''Key(3)コード
				m_shtSum_Zei.ColumnHeader.Cells(0, enmGokeiZei.Key3Cd).Text = MDL_LU01_Main.m_Joken.Key(3)				'Key(3)項目名
			End If
			' Columns 1 to 6 are sized to their preferred width so the header texts set above fit;
			' the amount columns after them get fixed widths instead.
			For CNT01 As Integer = 1 To 6																											'項目名の大きさに合わせて幅を変更
				m_shtSum_Zei.Columns(CNT01).Width = m_shtSum_Zei.Columns(CNT01).GetPreferredWidth		'項目名の大きさに合わせてCOLUMNの幅を変更する
			Next CNT01
			m_shtSum_Zei.Columns(enmGokeiZei.Sur).Width = 50
			' The two-argument Columns call is a range, so every column from Kin through Zei gets
			' width 95.
			m_shtSum_Zei.Columns(enmGokeiZei.Kin, enmGokeiZei.Zei).Width = 95
			m_shtSum_Zei.Columns(enmGokeiZei.Genka).Width = 95
			m_shtSum_Zei.Columns(enmGokeiZei.Arari).Width = 95
			m_shtSum_Zei.Columns(enmGokeiZei.ArariRitu).Width = 60
			' Styles cover rows 0 to RowCount-1: key columns as text, the ratio column as
			' right-aligned text, Sur with its own style, and Kin through Arari as currency.
			m_shtSum_Zei.Cells(0, enmGokeiZei.Key1Cd, m_shtSum_Zei.RowCount - 1, enmGokeiZei.Key3Rm).StyleName = C_STYLENAME_TEXT
			m_shtSum_Zei.Cells(0, enmGokeiZei.ArariRitu, m_shtSum_Zei.RowCount - 1, enmGokeiZei.ArariRitu).StyleName = C_STYLENAME_TEXT_RIGHT
			m_shtSum_Zei.Cells(0, enmGokeiZei.Sur, m_shtSum_Zei.RowCount - 1, enmGokeiZei.Sur).StyleName = C_STYLENAME_SUR
			m_shtSum_Zei.Cells(0, enmGokeiZei.Kin, m_shtSum_Zei.RowCount - 1, enmGokeiZei.Arari).StyleName = C_STYLENAME_CURRENCY

			' Rows whose KeyKeiFl cell is 1 are painted light blue across every column; other rows
			' keep their default color.
			For cntScan As Integer = 0 To m_shtSum_Zei.RowCount - 1
				If CInt(m_shtSum_Zei.Cells(cntScan, enmGokeiZei.KeyKeiFl).Value) = 1 Then
					m_shtSum_Zei.Cells(cntScan, 0, cntScan, m_shtSum_Zei.ColumnCount - 1).BackColor = gcolorLightBlue
				End If
			Next cntScan
			' The last bound row is treated as the total row: it is frozen at the bottom so it
			' stays visible while scrolling, and it gets the total back and fore colors.
			m_shtSum_Zei.FrozenTrailingRowCount = 1
			With m_shtSum_Zei.Cells(m_shtSum_Zei.RowCount - 1, 0, m_shtSum_Zei.RowCount - 1, m_shtSum_Zei.ColumnCount - 1)
				.BackColor = gcolorGokeiBack
				.ForeColor = gcolorGokeiFore
			End With
			ShowDataGokei_Zei = 0
		Catch ex As Exception
			' Frame 0 of a trace taken here is this method, so the message names the form class
			' and the method where the exception was caught.
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Function


	''' <summary>
	''' 指定範囲に罫線を描画する
	''' </summary>
	Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean,
	ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer,
	ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer,
	ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean,
	ByVal PI_LineRight As Boolean,
	ByVal PI_LineBottom As Boolean) As Integer


		Dim strMsg As String = "" ''エラーメッセージ退避領域
		' Returns 0 only when both the outline and the inside border have been applied; otherwise
		' -255.
		SpdWriteKeisen = -255

		Try
			' A side left as Nothing gets no outline, so only sides whose flag is True receive a
			' double line.
			Dim cbsLeft As FarPoint.Win.ComplexBorderSide = Nothing
			Dim cbsTop As FarPoint.Win.ComplexBorderSide = Nothing
			Dim cbsRight As FarPoint.Win.ComplexBorderSide = Nothing
			Dim cbsBottom As FarPoint.Win.ComplexBorderSide = Nothing
			' Borders go to whichever sheet is active in spdMain, so callers must make the target
			' sheet active first.
			Dim shMain As FarPoint.Win.Spread.SheetView = Me.spdMain.ActiveSheet

			' CellRange takes top row, left column, row count and column count; for example, (5,
			' 2, 3, 4) covers rows 5-7 and columns 2-5.
			Dim Vcel As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

			If PI_LineTop Then
				cbsTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
			End If
			If PI_LineLeft Then
				cbsLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
			End If
			If PI_LineRight Then
				cbsRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
			End If
			' When PI_Kei is True the bottom double line is left off even if PI_LineBottom is
			' True, so that call outlines only the top, left and right sides.
			If PI_LineBottom AndAlso (Not PI_Kei) Then
				cbsBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
			End If
			shMain.SetOutlineBorder(Vcel, New FarPoint.Win.ComplexBorder(cbsLeft, cbsTop, cbsRight, cbsBottom))
			' Inside the range only the left side of each cell gets a thin line, which gives thin
			' vertical lines between columns and no inner horizontal lines.
			Dim cbsIn As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
			shMain.SetInsideBorder(Vcel, New FarPoint.Win.ComplexBorder(cbsIn, Nothing, Nothing, Nothing))
			SpdWriteKeisen = 0

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

	End Function


	Private Sub SetCtrlFromJoken()
		Dim strMsg As String = "" ''エラーメッセージ退避領域

		Try
			' The combos are filled with the sort items first, because the lookups below match the
			' stored key texts against items that must already be present.
			CellDefinitions.SetSortCombo(cboKey1, cboKey2, cboKey3)

			With MDL_LU01_Main.m_Joken

				' FK04_GetComboSelectIndex selects the combo item matching each stored text; the
				' same call later restores the office combo from JigyouCd.
				FK04_GetComboSelectIndex(Me.cboKey1, .Key(1), True, 0, 0)															'ソート順(1)'

				FK04_GetComboSelectIndex(Me.cboKey2, .Key(2), True, 0, 0)															'ソート順(2)'

				FK04_GetComboSelectIndex(Me.cboKey3, .Key(3), True, 0, 0)															'ソート順(3)'

				' Each code box gets its stored text and then CdCheck, in that order, so the check
				' runs against the restored value.
				Me.txtHinCdFr.Text = .HinCdFr																													'品名コード'
				Me.txtHinCdFr.CdCheck()
				Me.txtHinCdTo.Text = .HinCdTo
				Me.txtHinCdTo.CdCheck()
				Me.txtTokskCdFr.Text = .TokskCdFr																												'得意先コード'
				Me.txtTokskCdFr.CdCheck()
				Me.txtTokskCdTo.Text = .TokskCdTo
				Me.txtTokskCdTo.CdCheck()

				Me.txtGenbaNm.Text = .GenbaNm_Like																												'現場名LIKE'

				FK04_GetComboSelectIndex(Me.cboJigyou, .JigyouCd, True, 0, 0)														'事業所コード'
				Me.txtTanCd.Text = .TanCd																														'担当者コード'
				Me.txtTanCd.CdCheck()

			End With

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Sub

	Private Sub SetJokenFromCtrl()
		Dim strMsg As String = "" ''エラーメッセージ退避領域

		Try
			With MDL_LU01_Main.m_Joken
				' Sort keys are read from SelectedItem.Text. A combo with no selection makes this
				' throw; the catch shows the message and the fields after it keep their old
				' values.
				.Key(1) = Me.cboKey1.SelectedItem.Text																										'ソート順(1)'
				.Key(2) = Me.cboKey2.SelectedItem.Text																										'ソート順(2)'
				.Key(3) = Me.cboKey3.SelectedItem.Text																										'ソート順(3)'
				' Date ranges are trimmed, while code ranges and the site name are copied exactly
				' as typed.
				.DenYmdFr = Trim(Me.txtDenYmdFr.Text)																										'データ抽出期間FROM'
				.DenYmdTo = Trim(Me.txtDenYmdTo.Text)																										'データ抽出期間TO'
				.HinCdFr = Me.txtHinCdFr.Text																											'品名コードFROM'
				.HinCdTo = Me.txtHinCdTo.Text																										'品名コードTO'
				.SimeYmdFr = Trim(Me.txtSimeYmdFr.Text)																													'締日FROM'
				.SimeYmdTo = Trim(Me.txtSimeYmdTo.Text)																													'締日TO'
				.TokskCdFr = Me.txtTokskCdFr.Text																													'得意先コードFROM'
				.TokskCdTo = Me.txtTokskCdTo.Text																													'得意先コードTO'
				.GenbaNm_Like = Me.txtGenbaNm.Text																												'現場名LIKE'
				' The office code comes from the selected item's Tag, not its visible text.
				.JigyouCd = CType(Me.cboJigyou.SelectedItem.Tag, String)																													'事業所コード'
				.TanCd = Me.txtTanCd.Text																															'担当者コード'

			End With

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Sub

	''------------------------------------------------------------------
	''   所在モードに応じて画面配置、ボタン状態等を整える
	''------------------------------------------------------------------
	Private Sub SubChangeMode(ByVal PI_Mode As SalesDetailForm.MyMode)
		Dim strMsg As String = ""

		Try
			' Each mode sets F5 to F11 explicitly, so the button state does not depend on the
			' previous mode; F5 to F8 stay OutOfUse in all three modes.
			Select Case PI_Mode
				' InitErr hides pnl1 and puts every function button out of use.
				Case SalesDetailForm.MyMode.InitErr
					Me.pnl1.Visible = False

					'全てのボタンを不可とする
					SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

				' Init shows pnl1, enables only F9 and puts focus on cboJoken.
				Case SalesDetailForm.MyMode.Init
					Me.pnl1.Visible = True

					'F9以外のボタンを不可とする
					SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
					SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

					'フォーカスセット
					Me.ActiveControl = Me.cboJoken

				' Hyoji enables F9 to F11, shows spdMain and moves focus to it; pnl1 visibility is
				' left as the previous mode set it.
				Case SalesDetailForm.MyMode.Hyoji
					'F9～F11のボタンを使用可とする
					SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
					SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
					SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
					SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

					Me.spdMain.Visible = True

					'フォーカスセット
					Me.ActiveControl = Me.spdMain

				' An unknown mode only queues a message here; the m_mode assignment after End
				' Select still runs for it.
				Case Else
					strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " _
						& CInt(PI_Mode) & "  SubChangeModeプロシージャ"

			End Select

			'所在モード更新
			m_mode = PI_Mode

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

	End Sub

	Private Sub spdMain_AutoSortedColumn(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) Handles spdMain.AutoSortedColumn
		Dim CNTL As Integer

		'データ行の背景色を白色と水色の交互に塗り直す
		For CNTL = 0 To _detailSheet.RowCount - 1
			' Only rows with text in column 0 start a record block. Colors are set on LineCount
			' rows from that row, from column 1 to the last column; column 0 is never repainted.
			If _detailSheet.Cells(CNTL, 0).Text <> "" Then
				' A block is white at the top of the sheet or after a row with an empty column 0;
				' otherwise it takes the opposite of the previous row's column 1 color. With
				' LineCount 1 and rows 0-2 keyed, the result is white, light blue, white; with
				' LineCount 2, every block is white.
				If CNTL = 0 Then
					_detailSheet.Cells(CNTL, 1, CNTL + MDL_LU01_Main.m_Joken.LineCount - 1, _detailSheet.ColumnCount - 1).BackColor = System.Drawing.Color.White
				ElseIf _detailSheet.Cells(CNTL - 1, 0).Text = "" Then
					_detailSheet.Cells(CNTL, 1, CNTL + MDL_LU01_Main.m_Joken.LineCount - 1, _detailSheet.ColumnCount - 1).BackColor = System.Drawing.Color.White
				ElseIf _detailSheet.Cells(CNTL - 1, 1).BackColor = gcolorLightBlue Then
					_detailSheet.Cells(CNTL, 1, CNTL + MDL_LU01_Main.m_Joken.LineCount - 1, _detailSheet.ColumnCount - 1).BackColor = System.Drawing.Color.White
				Else
					_detailSheet.Cells(CNTL, 1, CNTL + MDL_LU01_Main.m_Joken.LineCount - 1, _detailSheet.ColumnCount - 1).BackColor = gcolorLightBlue
				End If

			End If
		Next CNTL

	End Sub

	Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
		Dim intRtn As Integer                               '関数戻り値
		Dim hMyPrg As IntPtr
		Dim strArg As String
		Dim strKaisyaCd As String
		Dim strTanmatuId As String
		Dim strPgId As String
		Dim strMsg As String = "" ''エラーメッセージ退避領域
		Dim strUriNo As String

		Try
			''伝票明細表 以外の場合、処理抜ける
			If spdMain.ActiveSheetIndex = enmSht.Sum OrElse spdMain.ActiveSheetIndex = enmSht.SumZei Then Exit Sub

			''売上入力画面に対する権限がなければ、処理を抜ける
			If (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then

				''アクティブシートの現在選択行の「売上番号」取得
				strUriNo = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)

				' An empty sales number in column 0 ends the handler before the form is disabled.
				If strUriNo = "" Then Exit Sub


				' The form is disabled with a wait cursor during the launch; the Finally block
				' always re-enables it and restores the cursor, even on the early exits below.
				Me.Enabled = False
				Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

				'売上入力に渡す起動引数を作成する
				strArg = gstrKaiCd & " " _
						& gstrInpMan & " " _
						& gstrTanmatu & " " _
						& gstrTanmatuName & " 0" _
						& " 即時修正 " & strUriNo

				'売上入力が表示中でないことをチェック
				intRtn = FK01_FncCheckHyojiPG(C_URIINP_PGID, hMyPrg, strMsg)
				' The launch argument built above is company code, input user, terminal, terminal
				' name, "0", "即時修正" and the sales number, joined by spaces. A negative check
				' result exits, and the Finally block shows the message FK01_FncCheckHyojiPG left
				' in strMsg.
				If intRtn < 0 Then Exit Sub

				' A result of 15 means sales entry is already displayed, so it must be closed
				' before another launch.
				If intRtn = 15 Then
					MessageBox.Show("売上入力画面は表示中です。先に売上入力画面を閉じてください", "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub

				Else
					'売上入力は表示中でない

					strKaisyaCd = ""
					strTanmatuId = ""

					'表示権限を得るため、売上入力をタスクバーに登録する
					intRtn = FK01_FncEntry_PGID(C_URIINP_PGID, strKaisyaCd, strTanmatuId, strMsg, False)
					' A nonzero registration result aborts. A positive value means another
					' terminal, named in strTanmatuId, has the program running, and that text
					' replaces strMsg; a negative value keeps the message from FK01_FncEntry_PGID.
					If intRtn <> 0 Then
						If intRtn > 0 Then
							strMsg = "他の端末で" & " 『" & strTanmatuId & "』 " _
								& "が起動されているため、" & vbCrLf _
								& "この端末で" & " 『売上入力』 " _
								& "を起動することはできません。"
						End If
						Exit Sub
					End If

					'売上入力を起動する
					strPgId = m_exePath_UriInp
					' Process.Start returns Nothing when no new process was started; in that case
					' the failure text is prefixed to strMsg.
					If System.Diagnostics.Process.Start(strPgId, strArg) Is Nothing Then
						strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
						Exit Sub
					Else
						' cntChk counts the polls that found no registered handle yet.
						Dim cntChk As Integer = 0

						'売上入力が表示されたかをチェックする
						Do
							'プロセスが起動するのを待つ
							System.Threading.Thread.Sleep(100)

							'書き込みが終わったかをチェック
							intRtn = ReadPgHandle(C_URIINP_PGID, strMsg)
							' 0 from ReadPgHandle means sales entry has written a nonzero window
							' handle to C14_ACTIVE_PG, so waiting ends; 15 means not yet.
							If intRtn = 0 Then
								Exit Do

							ElseIf intRtn = 15 Then
								''まだ書き込み終わってない
								cntChk += 1
								' Each poll first sleeps 100 ms. After 51 "not yet" answers the
								' loop gives up silently, about 5 seconds plus query time, with no
								' message.
								If cntChk > 50 Then
									Exit Do
								Else
									Continue Do
								End If

							Else
								''エラーだった
								strMsg = ""
								' ReadPgHandle has already shown its own error box, so strMsg is
								' cleared to avoid a second one from the Finally block.
								Exit Sub
							End If

						Loop

						''書き込みOK、あるいはタイムオーバー。ループを抜ける
					End If

				End If
			End If

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			Me.Enabled = True
			Me.Cursor = System.Windows.Forms.Cursors.Default
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

	End Sub

	''' <summary>
	''' Returns 0 when C14_ACTIVE_PG has a row with a nonzero HWND for this program, terminal and
	''' company; the handle value itself is not read back from ds.
	''' </summary>
	Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
		''------------------------------------------------------------------
		''   起動PGテーブルから自PGのハンドルを取り出す関数
		''       戻り値   : リターンコード   0:正常／ 15:未登録／ -255:エラー
		''------------------------------------------------------------------
		Dim strSql As String
		Dim rtn As Com01Err
		Dim ds As DataSet = Nothing

		ReadPgHandle = -255
		Try
			' PO_ErrMsg is cleared first so a message left in the caller's variable is neither
			' returned nor shown again.
			PO_ErrMsg = ""

			''------------------------------------------------------------------
			''   事前チェック
			''------------------------------------------------------------------
			PI_PgId = Trim(PI_PgId)
			PO_ErrMsg = ""

			' After trimming, an empty id sets the message and leaves the return code at -255.
			If PI_PgId = "" Then
				PO_ErrMsg = "プログラムIDが指定されていません。"
				Exit Function
			End If

			''------------------------------------------------------------------
			''   起動PGテーブルから情報取得
			''------------------------------------------------------------------
			strSql = ""
			strSql &= "SELECT HWND FROM C14_ACTIVE_PG "
			strSql &= " WHERE"
			strSql &= "   HWND <> 0 AND "
			' Single quotes in each value are doubled so a quote in the id, terminal or company
			' code stays inside its SQL literal.
			strSql &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
			strSql &= "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
			strSql &= "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

			ds = New DataSet
			' ExecuteAdapter's result picks the return code: negative gives -255 with a
			' read-failure message, Com01Err.Inv gives 15, and anything else gives 0.
			rtn = gcnnMain.ExecuteAdapter(strSql, ds, "")
			If CInt(rtn) < 0 Then
				PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
				Exit Function
			ElseIf rtn = Com01Err.Inv Then
				Return 15
			End If

			Return 0

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name
		Finally
			' The error is shown here as well as returned, so a caller that also displays
			' PO_ErrMsg must clear it first.
			If PO_ErrMsg <> "" Then MessageBox.Show(PO_ErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Function

	''------------------------------------------------------------------
	''   F５押下時処理(残し置く)
	''------------------------------------------------------------------
	Protected Overrides Sub SubF5Syori()
	End Sub

	''------------------------------------------------------------------
	''   F６押下時処理(残し置く)
	''------------------------------------------------------------------
	Protected Overrides Sub SubF6Syori()
	End Sub


	''------------------------------------------------------------------
	''   F8押下時処理(残し置く)
	''------------------------------------------------------------------
	Protected Overrides Sub SubF8Syori()
	End Sub


	''------------------------------------------------------------------
	''   F９押下時処理(EXCEL出力)
	''------------------------------------------------------------------
	Protected Overrides Sub SubF9Syori()
		' strMsg collects every failure and status text, such as no data or cancelled; the outer
		' Finally block shows it once, after cleanup.
		Dim strMsg As String = ""              ''エラーメッセージ退避領域
		Dim intRtn As Integer

		Dim ds As DataSet = Nothing
		Dim f12 As FRM_FK12_001 = Nothing

		Try
			''入力チェック
			intRtn = FncErrCheck()
			' A negative FncErrCheck result exits before any column files or dialogs are made;
			' strMsg stays empty, so nothing more is shown here.
			If intRtn < 0 Then Exit Sub

			''------------------------------------------------------------------
			''   出力用のカラム定義ファイル作成
			''------------------------------------------------------------------
			Call SubSetExportCol_Edit()
			' Both column definition files are written before the item selection dialog opens.
			Call SubSetExportCol_Pivt()

			''------------------------------------------------------------------
			''   出力項目の選択画面を表示
			''------------------------------------------------------------------
			f12 = New FRM_FK12_001("LU01", "売上明細表")

			' F9 is marked InUse while the dialog is open. Any result other than OK exits, and the
			' Finally block returns F9 to CanUse and disposes the dialog.
			Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)

			If f12.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
				Exit Sub
			End If
			f12.Dispose()
			f12 = Nothing

			SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

			' The export is logged only after OK, with the sales date and customer code ranges as
			' typed.
			FK01_WriteOpeLog("出力", "売上日:  " & Me.txtDenYmdFr.Text.Trim() & " ～ " _
							& Me.txtDenYmdTo.Text.Trim() & ", 得意先コード: " _
							& Me.txtTokskCdFr.Text.Trim() & " ～ " & Me.txtTokskCdTo.Text.Trim())

			'処理中ダイアログ表示
			MDL_LU01_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
			' The progress dialog has two stages, fetching and writing, and starts at zero.
			MDL_LU01_Main.m_frmSyori.SetBarValue(1, 0, 0)

			' m_Joken is refreshed from the screen before the export data is fetched, with the
			' same conditions as a search.
			With MDL_LU01_Main.m_Joken
				.Key(1) = Me.cboKey1.SelectedItem.Text																										'集計単位(1)'
				.Key(2) = Me.cboKey2.SelectedItem.Text																										'集計単位(2)'
				.Key(3) = Me.cboKey3.SelectedItem.Text																										'集計単位(3)'
				.DenYmdFr = Trim(Me.txtDenYmdFr.Text)																										'データ抽出期間FROM'
				.DenYmdTo = Trim(Me.txtDenYmdTo.Text)																										'データ抽出期間TO'
				.TokskCdFr = Me.txtTokskCdFr.Text																												'得意先コードFROM'
				.TokskCdTo = Me.txtTokskCdTo.Text																												'得意先コードTO'
				.HinCdFr = Me.txtHinCdFr.Text																													'品目コードFROM'
				.HinCdTo = Me.txtHinCdTo.Text																													'品目コードTO'
				.SimeYmdFr = Trim(Me.txtSimeYmdFr.Text)																													'締日FROM'
				.SimeYmdTo = Trim(Me.txtSimeYmdTo.Text)																													'締日TO'
				.GenbaNm_Like = Me.txtGenbaNm.Text																												'現場名LIKE'
				.JigyouCd = CType(Me.cboJigyou.SelectedItem.Tag, String)																													'事業所コード'
				.TanCd = Me.txtTanCd.Text																															'担当者コード'
			End With

			''------------------------------------------------------------------
			''   出力データ作成
			''------------------------------------------------------------------
			ds = New DataSet()

			' A negative result leaves GetExportData's message in strMsg, 15 means no data, and an
			' empty first table is reported with its own message.
			intRtn = CellDefinitions.GetExportData(ds, strMsg)
			If intRtn < 0 Then
				Exit Sub
			End If

			If intRtn = 15 Then
				strMsg = "出力するデータがありません"
				Exit Sub
			End If

			If ds.Tables(0).Rows.Count = 0 Then
				strMsg = "出力データは０件でした。"
				Exit Sub
			End If

			'処理中ダイアログのバーを１つ進める
			MDL_LU01_Main.m_frmSyori.CountUp(0)
			' DoEvents lets the progress dialog repaint and register a Cancel click before
			' CancelClicked is checked.
			Application.DoEvents()

			If MDL_LU01_Main.m_frmSyori.CancelClicked = True Then
				strMsg = "処理を中止しました。"
				Exit Sub
			End If

			'----------------------------------------------------------------
			' 出力用のテンプレートファイル作成
			'----------------------------------------------------------------
			intRtn = FncMakeExportTxt_Fmt(strMsg)
			' The template file is written first, then the data file from ds; a failure of either
			' exits with its message.
			If intRtn < 0 Then Exit Sub


			'----------------------------------------------------------------
			' 出力用のデータファイル作成
			'----------------------------------------------------------------
			intRtn = FncMakeExportTxt_Data(ds, strMsg)
			If intRtn < 0 Then Exit Sub

			'データセット破棄
			ds.Dispose()
			' On success ds is disposed and the progress dialog closed here, so the matching
			' Finally checks find Nothing and skip them.
			ds = Nothing

			'処理中ダイアログ消去
			MDL_LU01_Main.m_frmSyori.Close()
			MDL_LU01_Main.m_frmSyori = Nothing

			'----------------------------------------------------------------
			' マクロを起動する
			'----------------------------------------------------------------
			Dim strTempFile As String = gstrMyTmpDirNm & C_EXP_FMT_FILE_NM
			' Both files are built under gstrMyTmpDirNm, and their full paths are passed to the
			' macro as its parameters.
			Dim strDataFile As String = gstrMyTmpDirNm & C_EXP_DATA_FILE_NM

			Dim strParam As String() = New String() {strTempFile, strDataFile}

			' The macro book is opened from gstrXlsDirNm together with the export file name chosen
			' through FK12; any message left in strMsg is shown by the Finally block.
			intRtn = Com08.COM08_RunMacro(gstrXlsDirNm, "\FkHb_ListFmtMeisai.xlsm", "gSubMeisai_Exoprt", FK12.gstrFK12_ExportFileNm, strMsg, strParam)

		Catch ex As Exception
			Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			strMsg = ex.Message() & vbCrLf & vbCrLf _
					& sf.GetMethod().ReflectedType.ToString() & vbCrLf _
					& sf.GetMethod().Name

		Finally
			''ボタンを使用可能に
			Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

			' Each cleanup step has its own empty catch, so one failing disposal cannot stop the
			' others or the final message box.
			Try
				If Not ds Is Nothing Then
					' Dataset破棄
					ds.Dispose()
					ds = Nothing
				End If
			Catch ex As Exception

			End Try

			Try
				If Not MDL_LU01_Main.m_frmSyori Is Nothing Then
					' After an early exit the progress dialog is still open; FK01_FncToTopGamen is
					' called with this form's handle before that dialog is closed.
					Call FK01_FncToTopGamen(Me.Handle, "")

					' ダイアログ消去
					MDL_LU01_Main.m_frmSyori.Close()
					MDL_LU01_Main.m_frmSyori = Nothing
				End If
			Catch ex As Exception

			End Try

			Try
				If Not f12 Is Nothing Then
					f12.Close()
					f12.Dispose()
					f12 = Nothing
				End If
			Catch ex As Exception

			End Try

			' The message is shown last, after the buttons, data set and dialogs have been cleaned
			' up.
			If strMsg <> "" Then MessageBox.Show(strMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

	End Sub

End Class
