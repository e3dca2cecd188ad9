' Keeps the multi-row detail sheet consistent and starts two child list programs. Each detail
' record spans m_SpdInfo.DanSuu sheet rows, and every loop here steps over those blocks. When
' m_GamenKyoka.RowAdd is set, the loops leave out the trailing blank add block. Renumbering,
' slip-type rewriting and totalling all read cells through SpdComm and skip or handle records
' flagged in DelChk. RefreshTotal refills the shared m_BdTotal and g_TotalByZeirit before writing
' the labels, and on overflow it zeroes the offending record and calls itself again. The two Kick
' methods share one order: disable the form, check, lock, start the process, then hand the lock
' release to the bgwKick_WithWait worker.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Runtime.InteropServices    '←2017/01/10 伝票分割修正
Imports FarPoint.Win


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '#################################################### 
    '###     定数の定義
    '#################################################### 
    '（PGID)

    '■子画面
    '貸出機材確認表
    '商品予定表

    '#################################################### 
    '###     各種変数定義
    '#################################################### 

    Private Sub SpdReNumber()
        ' Writes a running record number into the row header of each record's first row. Records
        ' flagged in DelChk get a blank header and do not use up a number, so the numbers stay
        ' consecutive over unflagged records.
        Const PROGNAME As String = "SpdReNumber"
        Dim strErrMsg As String = ""

        Dim n As Integer
        Dim intRowNo As Integer
        Dim bln As Boolean

        intRowNo = 0

        Try

            ' n is the last row index, reduced by one block when an add block trails the sheet.
            ' For example, with 9 rows, DanSuu 3 and RowAdd set, n = 8 - 3 = 5.
            n = spd1_Main.RowCount - 1
            '追加用データは除く
            If m_GamenKyoka.RowAdd Then
                n -= m_SpdInfo.DanSuu
            End If

            '行の再設定
            With m_SpdInfo
                ' The bound n - DanSuu + 1 is the start of the last full record. With n = 5 and
                ' DanSuu 3, j takes the values 0 and 3, so two records are visited and rows 6 to 8
                ' are left out.
                For j As Integer = 0 To (n - .DanSuu + 1) Step .DanSuu
                    bln = SpdComm.GetCellValue_Boolean(spd1_Main, j + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    If bln Then
                        '空白行
                        spd1_Main.RowHeader.Cells(j, 0).Value = ""

                    Else
                        ' Only unflagged records increment the counter. Flagged records at
                        ' positions 0, 2 and 3 would leave the unflagged ones numbered 1, 2, 3 …
                        ' without gaps.
                        intRowNo += 1
                        spd1_Main.RowHeader.Cells(j, 0).Value = intRowNo
                    End If
                Next
            End With

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and this method, not the code where the exception arose.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            Dim stCurrent As String = ""

            stCurrent = ex.Message + vbCrLf + vbCrLf + _
                objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                objStackFrame.GetMethod.Name

            strErrMsg = stCurrent

        Finally
            ' Errors end here as a message box only; the Sub returns nothing, so callers cannot
            ' tell that renumbering stopped.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '入力した現金/掛取引から伝区をセットしなおす
    Private Function SpdReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer
        ' Rewrites every record's slip-type code to match the slip's cash or credit setting, then
        ' writes the matching name from m_DenkuJyuAll beside it. Returns 0 on success and -255 on
        ' any failure, with the reason in PO_ErrMsg.
        Const PROGNAME As String = "SpdReplaceDenku_ForGenkakeFlChanging"
        Dim rtn As Integer = -255

        Try
            Dim intRowCount As Integer = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                intRowCount = intRowCount - m_SpdInfo.DanSuu
            End If

            Dim introw As Integer, strTmp As String, intIdx As Integer

            With m_SpdInfo
                ' This loop visits every record in the sheet, flagged or not, but not the
                ' trailing add row. Each must carry one of the codes below or the call fails.
                For introw = 0 To intRowCount - .DanSuu + 1 Step .DanSuu

                    strTmp = SpdComm.GetCellValue_String(spd1_Main, introw + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                    ' Codes come in pairs that differ only by the cash/credit choice. On a Cash
                    ' slip "410" or "420" becomes "420", and on any other setting it becomes
                    ' "410". The "412"/"422" and "413"/"423" pairs work the same way.
                    Select Case strTmp
                        Case "410", "420"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    strTmp = "420"
                                Case Else
                                    strTmp = "410"
                            End Select

                        Case "412", "422"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    strTmp = "422"
                                Case Else
                                    strTmp = "412"
                            End Select

                        Case "413", "423"
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    strTmp = "423"
                                Case Else
                                    strTmp = "413"
                            End Select

                        ' "490" has no cash/credit counterpart, so it keeps its value but is still
                        ' looked up and rewritten below.
                        Case "490"

                        Case Else
                            PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                                "表示中の伝票の明細に予期しない伝区「" & strTmp & "」が設定されています。"
                            ' An early return leaves records before this one already rewritten, so
                            ' the sheet can be part-converted on failure.
                            Return rtn

                    End Select

                    ' -1 means the code is absent from m_DenkuJyuAll. That list must hold both
                    ' codes of every pair, because either one can be produced above.
                    intIdx = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strTmp)
                    If intIdx = -1 Then
                        PO_ErrMsg = "システムエラーです。" & vbNewLine & _
                            "伝区マスタに伝区コード＝" & strTmp & "のレコードがありません。"
                        Return rtn
                    End If

                    With .Fld(fldId.DENKU_CD)
                        ' The code and its name are written together so the displayed name always
                        ' matches the rewritten code.
                        SpdComm.SetCellValue_String(spd1_Main, introw + .Dan, .Retu, strTmp, False)
                    End With
                    With .Fld(fldId.DENKU_RM)
                        SpdComm.SetCellValue_String(spd1_Main, introw + .Dan, .Retu, m_DenkuJyuAll(intIdx).DENKU_RM, False)
                    End With

                Next
            End With

            rtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)

            ' On an exception rtn is still -255, so callers see the same failure code as for a bad
            ' slip type.
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + _
                objStackFrame.GetMethod.ReflectedType.ToString + vbNewLine + _
                objStackFrame.GetMethod.Name

        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Rebuilds all slip totals from the sheet and shows them in the labels. Returns 0, or -100
    ''' when an amount is too large. PI_FirstRow is the first row of the record just edited; when it
    ''' is given, an overflow zeroes that record's amounts and the totals are rebuilt.
    ''' </summary>
    Private Function RefreshTotal(Optional ByVal PI_FirstRow As Integer = -1) As Integer
        Const PROGNAME As String = "RefreshTotal"
        Dim rtn As Integer = -255
        Dim strErrMsg As String = ""

        Try
            ' Both totals are reset first because every call re-adds all records. Skipping the
            ' reset would double the sums.
            m_BdTotal.Initialize()

            g_TotalByZeirit.Clear()

            Dim n As Integer
            n = spd1_Main.RowCount - 1
            '要素数はとりあえず追加用データを含む
            '追加用データは除く
            If m_GamenKyoka.RowAdd Then
                n -= m_SpdInfo.DanSuu
            End If

            Dim row As Integer, generate_flg As Boolean

            Dim curWK_GENKA As Decimal, curWK_KIN As Decimal
            Dim lastWK_GENKA As Decimal, lastWK_KIN As Decimal
            Dim curWK_ZEIKOMI_KIN As Decimal, curWK_ZEIKOMI_ZEI As Decimal
            Dim lastWK_ZEIKOMI_KIN As Decimal, lastWK_ZEIKOMI_ZEI As Decimal
            Dim strDenku As String
            Dim strHenkYmd As String, strZeirituKbn As String
            Dim intZeiritu As Integer
            Dim intMeisaiKbn As Integer
            Dim curSURY As Decimal
            Dim curHinTaniJur As Decimal

            With m_SpdInfo
                For row = 0 To (n - .DanSuu + 1) Step .DanSuu
                    generate_flg = SpdComm.GetCellValue_Boolean(spd1_Main, row + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    ' Records flagged in DelChk add nothing to any total, including the tax-rate
                    ' totals.
                    If generate_flg Then
                        '自由行は無視

                    Else
                        strDenku = SpdComm.GetCellValue_String(spd1_Main, row + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                        intMeisaiKbn = SpdComm.GetCellValue_Integer(spd1_Main, row + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                        ' Each record carries two amount sets: GENKA/KIN/ZEIOFF/ZEI and the KIHON_
                        ' versions. The running totals below add both sets.
                        lastWK_GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu)
                        lastWK_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)

                        strZeirituKbn = SpdComm.GetCellValue_String(spd1_Main, row + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)
                        strHenkYmd = SpdComm.GetCellValue_String(spd1_Main, row + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                        intZeiritu = SpdComm.GetCellValue_Integer(spd1_Main, row + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)

                        lastWK_ZEIKOMI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu)
                        lastWK_ZEIKOMI_ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu)

                        curWK_GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu)
                        curWK_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu)

                        curWK_ZEIKOMI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu)
                        curWK_ZEIKOMI_ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu)

                        curHinTaniJur = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.Hin_TANI_JUR).Dan, .Fld(fldId.Hin_TANI_JUR).Retu)
                        curSURY = SpdComm.GetCellValue_Decimal(spd1_Main, row + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                        With m_BdTotal
                            .LineCnt += 1
                            ' For example, GENKA 300 and KIHON_GENKA 200 add 500 to Genka.
                            .Genka += (lastWK_GENKA + curWK_GENKA)
                            .Kin += (lastWK_KIN + curWK_KIN)
                            .ZeiOff += (lastWK_ZEIKOMI_KIN + curWK_ZEIKOMI_KIN)
                            .Zei += (lastWK_ZEIKOMI_ZEI + curWK_ZEIKOMI_ZEI)


                            ' HIN_SYU_BNR 101 or more sends the record's KIN to the rental sum,
                            ' and anything lower sends it to the other sum. KIHON_KIN goes only to
                            ' KIN_Kihon.
                            If intMeisaiKbn >= 101 Then
                                .KIN_Rental += lastWK_KIN
                            Else
                                .KIN_Other += lastWK_KIN
                            End If

                            .KIN_Kihon += curWK_KIN

                            ' For the codes 412, 413, 422 and 423, JUR is not increased. For other
                            ' codes, Hin_TANI_JUR 2.5 with SUR 4 adds 10.
                            Select Case strDenku
                                Case "412", "413", "422", "423"

                                Case Else
                                    .JUR += curHinTaniJur * curSURY
                            End Select
                        End With


                        '税率ごとの集計
                        FK22.FK22_AddToTotalByZeirit(g_TotalByZeirit, _
                                   strZeirituKbn, strHenkYmd, intZeiritu, _
                                   lastWK_KIN, lastWK_ZEIKOMI_KIN, lastWK_ZEIKOMI_ZEI)
                        ' The second call adds the KIHON_ amounts under the same tax code, date
                        ' and rate, so each record feeds the tax-rate table twice.
                        FK22.FK22_AddToTotalByZeirit(g_TotalByZeirit, _
                                   strZeirituKbn, strHenkYmd, intZeiritu, _
                                   curWK_KIN, curWK_ZEIKOMI_KIN, curWK_ZEIKOMI_ZEI)
                    End If
                Next

                ' Runs once, after every record has been added. The IKKATUZEI values summed below
                ' are read only after this call.
                FK22.FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, g_Toksk.TAX_HSU_FL, g_TotalByZeirit, False)

            End With

            '合計値表示
            With m_BdTotal

                ' The margin is Kin minus Genka. Kin 1000 with Genka 750 shows 250.
                SetNumericLabelText(lblArariGak, .Kin - .Genka)

                Dim intArariR As Integer = 0
                If .Kin <> 0 Then
                    ' The margin rate is a percentage rounded to a whole number: (1000 - 750) *
                    ' 100 / 1000 = 25. It stays 0 when Kin is 0, to avoid dividing by zero.
                    intArariR = Com07.COM07_RoundDecimal((.Kin - .Genka) * 100 / .Kin, 0, Com07.Com07_RoundKbn.UpDown, False)
                End If
                SetNumericLabelText(lblArariRitu, intArariR)

                SetNumericLabelText(lblRentalSum, .KIN_Rental)
                SetNumericLabelText(lblOtherSum, .KIN_Other)
                SetNumericLabelText(lblKihonSum, .KIN_Kihon)

                SetNumericLabelText(lblZeiOffSum, .ZeiOff)

                With txtZeiSum
                    ' The tax box is rebuilt from zero as the sum of IKKATUZEI over all rate
                    ' groups. Modified is then cleared, so this programmatic write does not look
                    ' like a user edit.
                    .Value = 0
                    For i As Integer = 0 To g_TotalByZeirit.Count - 1
                        .Value += g_TotalByZeirit(i).IKKATUZEI
                    Next
                    .Modified = False
                End With
                txtZeiSum.ReadOnly = True

                ' Only for the DenSoto setting is the summed tax added to Kin: Kin 10000 with a
                ' tax sum of 1000 shows 11000. Every other setting shows Kin unchanged.
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto
                        '1伝票ごとに税計算(税抜き)

                        '通常はセットしない
                        '税抜き金額+税（一括税金計算値)
                        '2015/04/08 整数値が確定するようコード再編 -->
                        Dim curSum As Decimal = 0
                        ' The same sum as the tax box, taken again into a Decimal so the label
                        ' gets an exact value.
                        For i As Integer = 0 To g_TotalByZeirit.Count - 1
                            curSum += g_TotalByZeirit(i).IKKATUZEI
                        Next
                        SetNumericLabelText(lblGokeiKin, .Kin + curSum)
                        '2015/04/08 整数値が確定するようコード再編 <--

                    Case Else

                        SetNumericLabelText(lblGokeiKin, .Kin)

                End Select

                SetNumericLabelText(lblJurSum, .JUR)

                '合計金額オーバーチェック
                Dim blnErr As Boolean
                blnErr = True
                With m_BdTotal
                    ' Only Genka and Kin are range-checked, against plus or minus 99,999,999,999.
                    ' The labels above have already been written by this point, so they can
                    ' briefly show the oversized values.
                    If (-99999999999D <= .GENKA AndAlso .GENKA <= 99999999999D) AndAlso _
                       (-99999999999D <= .KIN AndAlso .KIN <= 99999999999D) Then
                        blnErr = False
                    End If
                End With
                If blnErr Then
                    rtn = -100
                    Return rtn
                End If

            End With

            rtn = 0

        Catch ex As OverflowException        '←2016/01/21 カスタマイズ（伝票分割時税計算誤り対応）

            ' An OverflowException anywhere in the rebuild is treated the same as a failed range
            ' check.
            rtn = -100

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            Dim stCurrent As String = ""

            stCurrent = ex.Message + vbCrLf + vbCrLf + _
                objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                objStackFrame.GetMethod.Name

            strErrMsg = stCurrent

        Finally
            ' On -100 the fixed message replaces any other text. When a record was given, its
            ' amounts are zeroed and RefreshTotal is called with no argument. That inner call
            ' cannot zero again, so the recursion stops after one level.
            If rtn = -100 Then
                strErrMsg = "入力した数値が大きすぎます。"

                If PI_FirstRow > -1 Then
                    Call ZeroClearWhenOverFlow(PI_FirstRow)
                    ' The inner call shows its own message boxes before the outer one shows the
                    ' "too large" message.
                    RefreshTotal()
                End If
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Sets quantity, unit prices, amounts and costs to zero, in both the current and KIHON_ sets,
    ''' for the record starting at PI_FirstRow. PI_FirstRow must be the record's first row, because
    ''' field offsets are added to it. Totals are not refreshed here.
    ''' </summary>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)
        With m_SpdInfo
            With .Fld(fldId.SUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIHON_KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.SUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.GENTANKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.GENKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.TANKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIHON_GENTANKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIHON_GENKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIHON_TANKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
            With .Fld(fldId.KIHON_KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
            End With
        End With
    End Sub


    ''' <summary>
    ''' Starts the equipment list program for one item and date. If every step succeeds, the form
    ''' stays disabled and the program lock stays held until the background worker's events release
    ''' them. If any step fails, Finally re-enables the form and releases any lock that was taken.
    ''' </summary>
    Private Sub KickKizaiLst(ByVal PI_HinCd As String, ByVal PI_HaitYmd As String)
        Const PROGNAME As String = "KickKizaiLst"
        Dim strErrMsg As String = ""

        Dim rtn As Integer

        ' strArg receives the executable path from Com05_PathBuild. strKidou receives the
        ' arguments, separated by spaces: company code, input user, terminal, terminal name, a
        ' fixed "0", item code and date.
        Dim strArg As String = ""       '子プロセスId（大分類あり）
        Dim strKidou As String = ""     '子プロセス起動情報
        Dim strPgId As String = ""      '制御中プロセスのPGID
        Dim strPgName As String = ""   '制御中プロセスの画面名
        Dim blnSetKidouOthers As Boolean = False    '排他情報のセット有無
        Dim blnKick As Boolean = False              '子PG起動有無
        Dim blnExit As Boolean = False              '排他解除有無
        Dim p As IntPtr

        Try
            ' The worker's task type and target program id are set before anything else, because
            ' the worker started at the end reads them.
            With m_BgKick_WithWait
                .Initialize()

                'BgKickの指示命令設定（BgKick内で変更）
                .TaskType = bgKickType.KickKizaiLst
                .TargetPgId = C_KIZAILST_PGID

            End With

            '子プロセス起動中は自身を使用不可とする
            Me.Enabled = False

            'パス名生成
            Call Com05_PathBuild(gstrExeDirNm, C_KIZAILST_EXENAME, strArg)

            '起動情報（プロセスＩＤ以外）生成
            strKidou = gstrKaiCd + " " _
                     + gstrInpMan + " " _
                     + gstrTanmatu + " " _
                     + gstrTanmatuName + " " _
                     + "0" + " " _
                     + PI_HinCd.Trim _
                     + "  " _
                     + PI_HaitYmd.Trim

            '既に表示されているかどうか判定
            rtn = CheckHyojiPG(C_KIZAILST_PGID, "貸出機材確認表", "呼出し", strErrMsg)

            ' A nonzero result stops the launch. Finally still re-enables the form, because
            ' blnExit is False.
            If rtn <> 0 Then
                'エラーあるいは表示PG有りの場合、次の処理へ進まない
                Exit Sub
            End If

            '自画面をトップにする
            p = Me.Handle
            ' Only a negative result stops the launch; zero or positive continues.
            rtn = FK01_FncToTopGamen(p, strErrMsg)

            If rtn < 0 Then
                Exit Sub

            End If

            '現在表示している画面を排他
            rtn = FK01_FncEntry_PGID(C_KIZAILST_PGID, strPgId, strPgName, strErrMsg, False)

            ' A positive result means another terminal holds the lock, and the message is replaced
            ' to name the program running there. A negative result keeps the message the entry
            ' call wrote.
            If rtn <> 0 Then

                ' When another terminal holds the lock, Finally shows that it is open there.
                If rtn > 0 Then
                    'すでに他の端末で排他中のデータとなっている場合
                    strErrMsg = "他の端末で 『" + strPgName + "』 が起動されているため、" + vbNewLine + _
                                  "この端末で 『貸出機材確認表』 を起動することはできません。"

                End If
                Exit Sub
            End If

            ' From here on a lock is held, so every later failure must reach the release in
            ' Finally.
            blnSetKidouOthers = True

            ' Process.Start returns Nothing when it starts no new process. An exception thrown
            ' here goes to Catch with blnKick still False, so the lock is released as well.
            If System.Diagnostics.Process.Start(strArg, strKidou) Is Nothing Then
                strErrMsg = "『貸出機材確認表』の起動に失敗しました。"
                Exit Sub
            End If

            blnKick = True

            ' From this point on the worker owns the lock release and re-enabling. Setting blnExit
            ' makes Finally skip its cleanup.
            bgwKick_WithWait.RunWorkerAsync()   '←※子画面起動後の排他解除はイベントで制御

            blnExit = True      '子画面KICK時、排他SKIP

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            Dim stCurrent As String = ""

            stCurrent = ex.Message + vbCrLf + vbCrLf + _
                objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                objStackFrame.GetMethod.Name

            strErrMsg = stCurrent

        Finally

            ' Runs for every exit path except a successful launch: it brings the form to the top,
            ' re-enables it, reports the message and releases an unused lock.
            If blnExit = False Then
                'KICK後の排他解除がまだの場合

                '自画面をトップにする
                p = Me.Handle
                Dim strWk As String = ""
                ' A separate message variable keeps a failure here from overwriting the message
                ' about to be shown.
                rtn = FK01_FncToTopGamen(p, strWk)

                '自分を使用可にする
                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If

                If blnSetKidouOthers = True AndAlso blnKick = False Then
                    'KICKできていないが排他している場合、排他解除する
                    '子PG起動に失敗した場合の処理
                    '排他解除
                    rtn = FK01_FncClear_PGID(C_KIZAILST_PGID, strErrMsg)

                    ' FK01_FncClear_PGID writes its failure text into strErrMsg. That text is
                    ' shown as a second box after the first message.
                    If rtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same order and cleanup as KickKizaiLst for the product schedule program. It
    ''' differs in the task type, the program id and an extra warehouse code argument.
    ''' </summary>
    Private Sub KickHinYoteiLst(ByVal PI_HinCd As String, ByVal PI_SoukoCd As String, ByVal PI_HaitYmd As String)
        Const PROGNAME As String = "KickHinYoteiLst"
        Dim strErrMsg As String = ""

        Dim rtn As Integer

        ' strKidou here holds company code, input user, terminal, terminal name, "0", item code,
        ' warehouse code and date, each separated by one space.
        Dim strArg As String = ""       '子プロセスId（大分類あり）
        Dim strKidou As String = ""     '子プロセス起動情報
        Dim strPgId As String = ""      '制御中プロセスのPGID
        Dim strPgName As String = ""   '制御中プロセスの画面名
        Dim blnSetKidouOthers As Boolean = False    '排他情報のセット有無
        Dim blnKick As Boolean = False              '子PG起動有無
        Dim blnExit As Boolean = False              '排他解除有無
        Dim p As IntPtr

        Try
            With m_BgKick_WithWait
                .Initialize()

                'BgKickの指示命令設定（BgKick内で変更）
                .TaskType = bgKickType.KickYoteiLst
                .TargetPgId = C_YOTEILST_PGID

            End With

            '子プロセス起動中は自身を使用不可とする
            Me.Enabled = False

            'パス名生成
            Call Com05_PathBuild(gstrExeDirNm, C_YOTEILST_EXENAME, strArg)

            '起動情報（プロセスＩＤ以外）生成
            strKidou = gstrKaiCd + " " _
                     + gstrInpMan + " " _
                     + gstrTanmatu + " " _
                     + gstrTanmatuName + " " _
                     + "0" + " " _
                     + PI_HinCd.Trim + " " _
                     + PI_SoukoCd.Trim + " " _
                     + PI_HaitYmd.Trim

            '既に表示されているかどうか判定
            rtn = CheckHyojiPG(C_YOTEILST_PGID, "商品予定表", "呼出し", strErrMsg)

            If rtn <> 0 Then
                'エラーあるいは表示PG有りの場合、次の処理へ進まない
                Exit Sub
            End If

            '自画面をトップにする
            p = Me.Handle
            rtn = FK01_FncToTopGamen(p, strErrMsg)

            If rtn < 0 Then
                Exit Sub

            End If

            '現在表示している画面を排他
            rtn = FK01_FncEntry_PGID(C_YOTEILST_PGID, strPgId, strPgName, strErrMsg, False)

            ' A positive result names the program another terminal holds; any nonzero result stops
            ' the launch before a lock is recorded as held.
            If rtn <> 0 Then

                If rtn > 0 Then
                    'すでに他の端末で排他中のデータとなっている場合
                    strErrMsg = "他の端末で 『" + strPgName + "』 が起動されているため、" + vbNewLine + _
                                  "この端末で 『商品予定表』 を起動することはできません。"

                End If
                Exit Sub
            End If

            blnSetKidouOthers = True

            ' A Nothing result or an exception leaves blnKick False, so Finally releases the lock
            ' that was just taken.
            If System.Diagnostics.Process.Start(strArg, strKidou) Is Nothing Then
                strErrMsg = "『商品予定表』の起動に失敗しました。"
                Exit Sub
            End If

            blnKick = True

            ' After the worker starts, the form stays disabled and the lock stays held until the
            ' worker's events release them.
            bgwKick_WithWait.RunWorkerAsync()   '←※子画面起動後の排他解除はイベントで制御

            blnExit = True      '子画面KICK時、排他SKIP

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            Dim stCurrent As String = ""

            stCurrent = ex.Message + vbCrLf + vbCrLf + _
                objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                objStackFrame.GetMethod.Name

            strErrMsg = stCurrent

        Finally

            ' blnExit is False on every path except a successful launch, so the form is always
            ' re-enabled unless the worker has taken over.
            If blnExit = False Then
                'KICK後の排他解除がまだの場合

                '自画面をトップにする
                p = Me.Handle
                Dim strWk As String = ""
                rtn = FK01_FncToTopGamen(p, strWk)

                '自分を使用可にする
                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If

                If blnSetKidouOthers = True AndAlso blnKick = False Then
                    'KICKできていないが排他している場合、排他解除する
                    '子PG起動に失敗した場合の処理
                    '排他解除
                    rtn = FK01_FncClear_PGID(C_YOTEILST_PGID, strErrMsg)

                    If rtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If
                End If
            End If

        End Try

    End Sub

End Class
