' Drives the totals and helper launches of a multi-row slip entry grid, where each record spans
' m_SpdInfo.DanSuu physical rows and stores in a hidden cell an index into m_SpdHideFldLst. The
' row-header numbering, slip-category rewrite and totalling methods share the same record walk,
' which skips the trailing input record while m_GamenKyoka.RowAdd is set. RefreshTotal rebuilds
' m_BdTotal and the per-tax-rate table g_TotalByZeirit, fills the summary labels, and on overflow
' calls ZeroClearWhenOverFlow and then itself once more. The two Kick methods register a PG ID,
' start an external executable and hand the wait to bgwKick_WithWait, undoing their steps only
' when launch fails.
Option Explicit On
Option Strict Off

Imports FKBase.FKDef

Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Executable started by KickKizaiLst, with its full path built from gstrExeDirNm through
    ''' Com05_PathBuild.
    ''' </summary>
    Private Const C_KIZAILST_EXENAME As String = "FkHb_LG03.exe"
    ''' <summary>
    ''' Executable started by KickHinYoteiLst, with its path built the same way.
    ''' </summary>
    Private Const C_YOTEILST_EXENAME As String = "FkHb_LG01.exe"

#Region "内部変数"

#End Region

#Region "コントロール"
#End Region

#Region "共通処理"
    ''' <summary>
    ''' Writes record numbers into the row header of each record's first physical row, so numbers
    ''' stay consecutive over records that are not marked deleted.
    ''' </summary>
    Private Sub SpdReNumber()

        Dim strErrMsg As String = ""
        Dim iLastRow As Integer

        Dim iGyoNo As Integer = 0   '行番号を0スタートで数える

        Try

            iLastRow = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                iLastRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' Steps one record at a time. With DanSuu = 2, RowCount = 8 and RowAdd set,
                ' iLastRow = 7 - 2 = 5, and the loop runs i = 0, 2, 4 up to 5 - 2 + 1 = 4,
                ' covering rows 0-5 and leaving the input record in rows 6-7 out.
                For i = 0 To iLastRow - .DanSuu + 1 Step .DanSuu
                    ' Deleted records get a blank header and do not advance iGyoNo, so the record
                    ' after a deleted one takes the next free number.
                    If GetCellValue_Boolean(Me.spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                        Me.spd1_Main.RowHeader.Cells(i, 0).Value = ""               '削除扱いの場合
                    Else
                        iGyoNo += 1
                        Me.spd1_Main.RowHeader.Cells(i, 0).Value = iGyoNo
                    End If
                Next
            End With

        Catch ex As Exception

            ' Frame 0 of a new stack trace is this method, so the message names the declaring type
            ' and method next to the exception text; Finally shows it only when it was set.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 原価掛現区分変更により、自動設定された伝票区分をSpreadに反映する
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:正常　-255:警告またはエラー</returns>
    Private Function SpdReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on every exit through Exit Try or an exception, so callers see success only
        ' when every record was handled.
        Dim iFnc_ReturnCode As Integer = -255
        Dim iLastRow As Integer
        Dim i As Integer, j As Integer
        Dim iDenkuIdx As Integer
        Dim typHideInfo As typSpdHideFld = Nothing
        Dim strAutoDenkuCd As String = ""
        Dim strMsg As String = ""

        Try

            'ｽﾌﾟﾚｯﾄﾞをﾙｰﾌﾟ
            iLastRow = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                iLastRow = iLastRow - m_SpdInfo.DanSuu '行追加中の入力行は処理外
            End If
            For i = 0 To iLastRow - m_SpdInfo.DanSuu + 1 Step m_SpdInfo.DanSuu

                ' The hidden cell holds the record's index into m_SpdHideFldLst, and that index is
                ' used both to read the entry and to write it back below.
                j = GetCellValue_Integer(Me.spd1_Main, i + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
                typHideInfo = m_SpdHideFldLst.Item(j)

                Select Case typHideInfo.DENKU_CD

                    ' Codes come in credit/cash pairs. The current GENKAKE_FL chooses the member
                    ' of each pair: Cash gives the 52x code, and any other value gives the 51x
                    ' code. A 510 record under Cash therefore becomes 520. Deleted records are not
                    ' checked here, so they are rewritten too.
                    Case "510", "520"
                        If m_Target.GENKAKE_FL = genmGenKakeFl.Cash Then
                            strAutoDenkuCd = "520"  '現金売上
                        Else
                            strAutoDenkuCd = "510"  '掛売上
                        End If

                    Case "511", "521"
                        If m_Target.GENKAKE_FL = genmGenKakeFl.Cash Then
                            strAutoDenkuCd = "521"  '現金返品
                        Else
                            strAutoDenkuCd = "511"  '掛返品
                        End If

                    Case "512", "522"
                        If m_Target.GENKAKE_FL = genmGenKakeFl.Cash Then
                            strAutoDenkuCd = "522"  '現金割戻
                        Else
                            strAutoDenkuCd = "512"  '掛割戻
                        End If

                    Case "513", "523"
                        If m_Target.GENKAKE_FL = genmGenKakeFl.Cash Then
                            strAutoDenkuCd = "523"  '現金値引
                        Else
                            strAutoDenkuCd = "513"  '掛値引
                        End If

                    ' A 590 record keeps its code and its displayed name, and the loop moves
                    ' straight to the next record.
                    Case "590"
                        '掛現区分に関係しないので変更しない
                        Continue For

                    ' Stops at the first unknown code with -255; records already processed in this
                    ' pass keep their rewritten code and name.
                    Case Else
                        'この時点で想定外の伝区は来ないはず
                        strMsg = "システムエラーです。" & vbCrLf _
                               & "表示中の伝票の明細に予期しない伝区「" & typHideInfo.DENKU_CD & "」が設定されています。"
                        PO_ErrMsg = strMsg
                        Exit Try

                End Select

                ' The new code must exist in m_Denku, which returns -1 when it is missing; the
                ' master name at that index is what gets shown in the DENKU_RM cell.
                iDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, strAutoDenkuCd)
                If iDenkuIdx = -1 Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                              & "伝区マスタに伝区コード＝" & strAutoDenkuCd & "のレコードがありません。"
                    Exit Try
                End If

                ' Updates the hidden entry's code and the visible name cell together, then stores
                ' the entry back at index j so the list and the grid agree.
                typHideInfo.DENKU_CD = strAutoDenkuCd
                With m_SpdInfo
                    SetCellValue_String(Me.spd1_Main,
                                        i + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_Denku(iDenkuIdx).DENKU_RM, False)
                End With

                m_SpdHideFldLst.Item(j) = typHideInfo

            Next

            ' Reached only after all records passed without an unexpected code or a missing master
            ' row.
            iFnc_ReturnCode = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With

        End Try

        SpdReplaceDenku_ForGenkakeFlChanging = iFnc_ReturnCode

    End Function

    ''' <summary>
    ''' ﾄｰﾀﾙ部をｸﾘｱし再集計する
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <returns>0:正常　-255:警告またはエラー</returns>
    ''' <remarks></remarks>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer

        ' -255 means an exception message was shown, and -100 means the totals went beyond the
        ' displayable range or overflowed.
        Dim iFnc_ReturnCode As Integer = -255
        Dim strErrMsg As String = ""

        Dim iLastRow As Integer
        Dim i As Integer, j As Integer
        Dim typHideInfo As typSpdHideFld
        Dim iFirstRow As Integer
        Dim decGenka, decSur, decZeiOff, decZei As Decimal
        Dim decSeikyuKin, decKihonGenka, decSeikyuZei As Decimal
        Dim decArariKin As Decimal
        Dim decArariRitu As Decimal
        Dim bArariMinus As Boolean
        Dim strKazeiRm As String
        Dim intGokeiKin As Integer

        Try

            '各列のﾄｰﾀﾙをｸﾘｱ
            m_BdTotal.Initialize()

            ' The per-rate table is emptied along with m_BdTotal, so every call rebuilds all
            ' totals from the grid rather than adjusting them.
            g_TotalByZeirit.Clear()

            iLastRow = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                iLastRow -= m_SpdInfo.DanSuu
            End If

            '該当行についてはﾄｰﾀﾙに加算する
            With m_SpdInfo
                ' Uses the same record walk as SpdReNumber, so the trailing input record is
                ' excluded while RowAdd is set.
                For i = 0 To iLastRow - .DanSuu + 1 Step .DanSuu

                    j = GetCellValue_Integer(Me.spd1_Main, i + .Fld(fldId.SpdHideFldLstIdx).Dan, .Fld(fldId.SpdHideFldLstIdx).Retu)
                    typHideInfo = m_SpdHideFldLst.Item(j)

                    '削除行は除く
                    If GetCellValue_Boolean(Me.spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = False Then

                        ' Only non-deleted records are read. Cost comes from GENKA and
                        ' KIHON_GENKA, and the billed amount comes from KIN and KIHON_KIN; the
                        ' last is held in decSeikyuZei.
                        decGenka = GetCellValue_Decimal(Me.spd1_Main, i + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu)
                        decSeikyuKin = GetCellValue_Decimal(Me.spd1_Main, i + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                        decKihonGenka = GetCellValue_Decimal(Me.spd1_Main, i + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu)
                        decSeikyuZei = GetCellValue_Decimal(Me.spd1_Main, i + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu)

                        decSur = GetCellValue_Decimal(Me.spd1_Main, i + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                        strKazeiRm = GetCellValue_String(Me.spd1_Main, i + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu)

                        '必ず行わせる---ここより上で行単位の処理をする
                        With m_BdTotal
                            ' LineCnt counts non-deleted records, not physical rows. GENKA and KIN
                            ' sum both the main and the KIHON columns, and the tax fields come
                            ' from the hidden entry, not the grid.
                            .LineCnt += 1
                            .GENKA += decGenka + decKihonGenka + decArariKin
                            .KIN += decSeikyuKin + decSeikyuZei + decZei
                            .ZEIOFF += typHideInfo.ZEIOFF + typHideInfo.KIHON_ZEIOFF
                            .ZEI += typHideInfo.ZEI + typHideInfo.KIHON_ZEI
                            ' Only the main KIN amount is split into rental and other by product
                            ' class; the KIHON_KIN amount always goes to KIN_Kihon.
                            Select Case typHideInfo.HIN_SYU_BNR
                                Case genmHinSyuBnr.Rent_Ikkatu,
                                        genmHinSyuBnr.Rent_HigimeIkkatu,
                                        genmHinSyuBnr.Rent_Higime,
                                        genmHinSyuBnr.Rent_TukigimeOnly,
                                        genmHinSyuBnr.Rent_TukigimeHiwariNew
                                    .KIN_Rental += decSeikyuKin
                                Case Else
                                    .KIN_Other += decSeikyuKin
                            End Select
                            .KIN_Kihon += decSeikyuZei

                            ' JUR adds unit weight times quantity, except for rebate and discount
                            ' codes. For example, 3 units at 2.5 give 7.5 for code 510 and nothing
                            ' for 513.
                            Select Case typHideInfo.DENKU_CD
                                Case "512", "513", "522", "523"
                                    '割戻および値引は除外
                                Case Else
                                    .JUR += typHideInfo.Hin_TANI_JUR * decSur
                            End Select


                        End With

                        '消費税率別に集計
                        FK22_AddToTotalByZeirit(g_TotalByZeirit, typHideInfo.KAZEI_CD, strKazeiRm, typHideInfo.ZEIRIT,
                                                decSeikyuKin, typHideInfo.ZEIOFF, typHideInfo.ZEI)
                        ' Each record feeds the rate table twice under the same tax code and rate:
                        ' once with the main amount and its tax, and once with the KIHON amount
                        ' and its tax. The later slip-level tax calculation works from these
                        ' combined rate totals.
                        FK22_AddToTotalByZeirit(g_TotalByZeirit, typHideInfo.KAZEI_CD, strKazeiRm, typHideInfo.ZEIRIT,
                                                decSeikyuZei, typHideInfo.KIHON_ZEIOFF, typHideInfo.KIHON_ZEI)

                    End If

                Next
            End With

            '集計済みの消費税別集計を元に消費税を集計
            FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, _
                               m_Toksk.TAX_HSU_FL, _
                               g_TotalByZeirit, _
                               False)

            '消費税総額ﾄｰﾀﾙ(請求)をｾｯﾄ
            '消費税率単位にトータル処理を行う
            With m_BdTotal

                '粗利額を求める（請求額をｾｯﾄする前に）
                SetNumericLabelText(lblArariGak, .KIN - .GENKA)
                ' 粗利、粗利率は小数点第1位を四捨五入する。
                intGokeiKin = 0
                ' Guards against dividing by zero, so a zero KIN shows a 0% margin. For KIN = 1000
                ' and GENKA = 754, the ratio is 24.6 and rounds to 25.
                If .KIN <> 0 Then
                    intGokeiKin = CInt(Com07.COM07_RoundDecimal(Convert.ToDouble((.KIN - .GENKA) * 100 / .KIN), 0, Com07.Com07_RoundKbn.UpDown, False))
                End If
                SetNumericLabelText(lblArariRitu, intGokeiKin)

                '画面上部の各種値段の設定値の表示（ﾗﾍﾞﾙ）
                SetNumericLabelText(lblRentalSum, .KIN_Rental)
                SetNumericLabelText(lblOtherSum, .KIN_Other)
                SetNumericLabelText(lblKihonSum, .KIN_Kihon)
                SetNumericLabelText(lblZeiOffSum, .ZEIOFF)


                '消費税率集計値をｾｯﾄ
                '消費税額ﾄｰﾀﾙ(一括消費税額)をｾｯﾄ
                With txtZeiSum
                    ' The tax total is the sum of IKKATUZEI over all rate groups after
                    ' FK22_CalcDenpyoZei.
                    .Value = 0
                    For i = 0 To g_TotalByZeirit.Count - 1
                        .Value += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    ' Clearing Modified after the recomputed value is set keeps this from counting
                    ' as a user edit; the box is then locked read-only.
                    .Modified = False
                End With

                txtZeiSum.ReadOnly = True

                ' Only the per-slip exclusive-tax flag adds the summed IKKATUZEI to the
                ' grand-total label; other flags show KIN unchanged.
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto
                        '伝票単位の外税は一括消費税額を加算する
                        Dim decTotalZei As Decimal = 0
                        For i = 0 To g_TotalByZeirit.Count - 1
                            decTotalZei += g_TotalByZeirit(i).IKKATUZEI
                        Next
                        SetNumericLabelText(lblGokeiKin, .KIN + decTotalZei)
                    Case Else
                        SetNumericLabelText(lblGokeiKin, .KIN)
                End Select

                SetNumericLabelText(lblJurSum, .JUR)

            End With

            'トータルが表示可能な範囲を超えているか
            bArariMinus = True
            With m_BdTotal
                ' Any GENKA or KIN total outside ±99,999,999,999 is treated like an overflow and
                ' returns -100, even though the labels above were already set.
                If (-99999999999D <= .GENKA) AndAlso (.GENKA <= 99999999999D) AndAlso _
                    (-99999999999D <= .KIN) AndAlso (.KIN <= 99999999999D) Then
                    bArariMinus = False
                End If
            End With

            If bArariMinus Then
                iFnc_ReturnCode = -100    'アラーム表示はFINALLYで
                Exit Try
            End If

            iFnc_ReturnCode = 0

        Catch ex As OverflowException
            ' Decimal arithmetic or the CInt conversion of the margin can throw here; this is
            ' routed to the same -100 handling.
            iFnc_ReturnCode = -100    'アラーム表示はFINALLYで

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With

        Finally

            ' When a first row was given, its amounts are zeroed and totals are rebuilt by a call
            ' with no argument. Because that inner call has PI_FirstRow = -1, it cannot recurse
            ' again; it only shows its own message if the totals still overflow, before this call
            ' shows its message.
            If iFnc_ReturnCode = -100 Then
                strErrMsg = "入力した数値が大きすぎます。"
                If PI_FirstRow > -1 Then
                    ZeroClearWhenOverFlow(PI_FirstRow)
                    RefreshTotal()
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return iFnc_ReturnCode

    End Function

    ''' <summary>
    ''' Clears the numeric inputs of the record whose first physical row is PI_FirstRow, so a value
    ''' that made the totals overflow is dropped.
    ''' </summary>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        Dim i As Integer

        With m_SpdInfo

            ' In cost-only edit mode, quantity, price and sales amounts are left untouched, and
            ' only the cost columns below are cleared.
            If Not m_bGenkaOnlyEdit Then
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, 0, False)
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, 0, False)
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, 0, False)
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, 0, False)
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, 0, False)
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, 0, False)
                SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, 0, False)
            End If

            ' Cost unit prices and cost amounts are zeroed in both modes.
            SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, 0, False)
            SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, 0, False)
            SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, 0, False)
            SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, 0, False)

        End With

    End Sub

    ''' <summary>
    ''' 貸出機材確認表の呼出し
    ''' </summary>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PI_HaitYmd">配日</param>
    Private Sub KickKizaiLst(ByVal PI_HinCd As String, _
                            ByVal PI_HaitYmd As String)

        ' 内部変数
        Dim strErrMsg As String
        Dim iFnc_ReturnCode As Integer

        Dim strExePath As String
        Dim strArg As String
        Dim strTargetPgId As String
        Dim strEntryTanmatuId As String
        Dim strEntryTanmatuName As String
        Dim bEntryFlg, bPGStartFlg As Boolean
        Dim bTaskSuccess As Boolean

        ' 内部変数初期化
        strErrMsg = ""
        iFnc_ReturnCode = -255
        strExePath = ""
        strArg = ""
        strTargetPgId = ""
        strEntryTanmatuId = ""
        strEntryTanmatuName = ""
        bEntryFlg = False
        bPGStartFlg = False
        bTaskSuccess = False

        Try

            ' PG連動要求情報の初期化
            With m_BgKick_WithWait
                ' The wait request is reset and tagged with the task type and PG ID before
                ' anything else, so bgwKick_WithWait knows which program it is waiting for.
                .Initialize()
                .TaskType = bgKickType.KickKizaiLst
                .TargetPgId = C_KIZAILST_PGID
            End With

            ' 自PGは入力停止
            Me.Enabled = False

            ' 実行パス、起動パラメータを生成する 
            Com05.Com05_PathBuild(gstrExeDirNm, C_KIZAILST_EXENAME, strExePath)
            ' Arguments are space-separated in a fixed order: company code, input person,
            ' terminal, terminal name, a literal 0, the trimmed product code and the date.
            strArg = gstrKaiCd & _
                    " " & gstrInpMan & _
                    " " & gstrTanmatu & _
                    " " & gstrTanmatuName & _
                    " " & 0 & _
                    " " & PI_HinCd.Trim & _
                    " " & PI_HaitYmd.Trim

            ' Any nonzero result ends the launch; the Finally block then re-enables the form and
            ' shows strErrMsg if it was filled.
            iFnc_ReturnCode = CheckHyojiPG(C_KIZAILST_PGID, "貸出機材確認表", "呼出し", strErrMsg)
            If iFnc_ReturnCode <> 0 Then
                Exit Try
            End If

            ' 先頭画面起動
            iFnc_ReturnCode = FK01_FncToTopGamen(Me.Handle, strErrMsg)
            ' Only a negative result counts as failure here; zero or positive continues to the PG
            ' ID registration.
            If iFnc_ReturnCode < 0 Then
                Exit Try
            End If

            '端末制御　PG_ID
            iFnc_ReturnCode = FK01_FncEntry_PGID(C_KIZAILST_PGID, _
                                            strEntryTanmatuId, _
                                            strEntryTanmatuName, _
                                            strErrMsg, _
                                            False)
            '重複起動された場合
            If iFnc_ReturnCode <> 0 Then
                ' A positive return means another terminal holds this PG ID.
                If iFnc_ReturnCode > 0 Then
                    strErrMsg = "他の端末で 『" & strEntryTanmatuName & _
                                    "』 が起動されているため、" & vbNewLine & _
                                    "この端末で 『" & "貸出機材確認表" & "』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' From here the PG ID is held by this terminal, and the Finally block must release it
            ' if the program never starts.
            bEntryFlg = True

            ' PGの起動
            If Process.Start(strExePath, strArg) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started; this leaves
                ' bPGStartFlg False so the registration is cleared.
                strErrMsg = "『貸出機材確認表』の起動に失敗しました。"
                Exit Try
            End If
            bPGStartFlg = True

            ' バックグラウンドにてタスクが成功したとみなすまでの待機処理を開始
            bgwKick_WithWait.RunWorkerAsync()

            ' PG連動待ち以降の処理は任せるので、以降の項目は失敗すべきでない。
            bTaskSuccess = True

        Catch ex As Exception
            '例外エラー 
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With

        Finally

            ' On success nothing here runs. The form stays disabled and the PG ID stays registered
            ' while the background wait continues; on any failure the top screen is restored and
            ' input resumes.
            If bTaskSuccess = False Then

                ' 先頭画面復帰
                FK01_FncToTopGamen(Me.Handle, "")

                ' 自PG入力再開
                Me.Enabled = True

                ' 処理が失敗ならエラーを表示
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' 起動失敗ならば端末クリア処理
                If bEntryFlg Then
                    ' The PG ID is cleared only when it was registered but the program did not
                    ' start, including when Process.Start threw; a failure to clear gets its own
                    ' message.
                    If bPGStartFlg = False Then
                        iFnc_ReturnCode = FK01_FncClear_PGID(C_KIZAILST_PGID, strErrMsg)
                        If iFnc_ReturnCode <> 0 Then
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 商品予定表の呼出し
    ''' </summary>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PI_SoukoCd">倉庫コード</param>
    ''' <param name="PI_HaitYmd">配日</param>
    Private Sub KickHinYoteiLst(ByVal PI_HinCd As String,
                                ByVal PI_SoukoCd As String,
                                ByVal PI_HaitYmd As String)

        ' 内部変数
        Dim strErrMsg As String
        Dim iFnc_ReturnCode As Integer

        Dim strExePath As String
        Dim strArg As String
        Dim strTargetPgId As String
        Dim strEntryTanmatuId As String
        Dim strEntryTanmatuName As String
        Dim bEntryFlg, bPGStartFlg As Boolean
        Dim bTaskSuccess As Boolean

        ' 内部変数初期化
        strErrMsg = ""
        iFnc_ReturnCode = -255
        strExePath = ""
        strArg = ""
        strTargetPgId = ""
        strEntryTanmatuId = ""
        strEntryTanmatuName = ""
        bEntryFlg = False
        bPGStartFlg = False
        bTaskSuccess = False

        Try

            ' PG連動要求情報の初期化
            With m_BgKick_WithWait
                .Initialize()
                .TaskType = bgKickType.KickYoteiLst
                .TargetPgId = C_YOTEILST_PGID
            End With

            ' 自PGは入力停止
            Me.Enabled = False

            ' 実行パス、起動パラメータを生成する 
            Com05.Com05_PathBuild(gstrExeDirNm, C_YOTEILST_EXENAME, strExePath)
            ' Same argument order as KickKizaiLst, with the trimmed warehouse code inserted
            ' between the product code and the date.
            strArg = gstrKaiCd &
                    " " & gstrInpMan &
                    " " & gstrTanmatu &
                    " " & gstrTanmatuName &
                    " " & 0 &
                    " " & PI_HinCd.Trim &
                    " " & PI_SoukoCd.Trim &
                    " " & PI_HaitYmd.Trim

            ' Follows the same check, top-screen, registration, start and background-wait sequence
            ' as KickKizaiLst, using the schedule program's PG ID and title.
            iFnc_ReturnCode = CheckHyojiPG(C_YOTEILST_PGID, "商品予定表", "呼出し", strErrMsg)
            If iFnc_ReturnCode <> 0 Then
                Exit Try
            End If

            ' 先頭画面起動
            iFnc_ReturnCode = FK01_FncToTopGamen(Me.Handle, strErrMsg)
            If iFnc_ReturnCode < 0 Then
                Exit Try
            End If

            '端末制御　PG_ID
            iFnc_ReturnCode = FK01_FncEntry_PGID(C_YOTEILST_PGID,
                                            strEntryTanmatuId,
                                            strEntryTanmatuName,
                                            strErrMsg,
                                            False)
            '重複起動された場合
            If iFnc_ReturnCode <> 0 Then
                If iFnc_ReturnCode > 0 Then
                    strErrMsg = "他の端末で 『" & strEntryTanmatuName &
                                    "』 が起動されているため、" & vbNewLine &
                                    "この端末で 『" & "商品予定表" & "』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' Marks the PG ID as held, so a later failure to start triggers FK01_FncClear_PGID in
            ' the Finally block.
            bEntryFlg = True

            ' PGの起動
            If Process.Start(strExePath, strArg) Is Nothing Then
                strErrMsg = "『商品予定表』の起動に失敗しました。"
                Exit Try
            End If
            bPGStartFlg = True

            ' バックグラウンドにてタスクが成功したとみなすまでの待機処理を開始
            bgwKick_WithWait.RunWorkerAsync()

            ' PG連動待ち以降の処理は任せるので、以降の項目は失敗すべきでない。
            bTaskSuccess = True

        Catch ex As Exception
            '例外エラー 
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With

        Finally

            ' Runs cleanup only when the handoff to bgwKick_WithWait was not reached.
            If bTaskSuccess = False Then

                ' 先頭画面復帰
                FK01_FncToTopGamen(Me.Handle, "")

                ' 自PG入力再開
                Me.Enabled = True

                ' 処理が失敗ならエラーを表示
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' 起動失敗ならば端末クリア処理
                If bEntryFlg Then
                    ' A registered but unstarted launch releases its PG ID here.
                    If bPGStartFlg = False Then
                        iFnc_ReturnCode = FK01_FncClear_PGID(C_YOTEILST_PGID, strErrMsg)
                        If iFnc_ReturnCode <> 0 Then
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try

    End Sub

#End Region

End Class
