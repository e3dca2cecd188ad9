' Recalculates the dependent cells of one logical line in the spd1_Main grid after a date, count,
' unit price or amount on it changes. Each handler reads the line's fields through SpdComm and
' passes them to a Com06 or FK22 calculation. It writes the result back and calls the next handler
' only when the written cell actually changed. The chain runs from the voucher date to the month
' and day counts, then to the cost and sales amounts, and then to the line tax and the totals.
' PI_RefreshTotal is passed along the chain so the caller decides whether totals are redrawn, and
' txtStartYmd is the start date that every count calculation shares. Each handler catches its own
' exceptions and shows them in a message box, so a failure in a later handler is reported there
' and the handler that called it carries on.
Option Explicit On

Imports LornefenCtlLib
Imports FarPoint.Win.Spread

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' 行変更発生（変更前伝票日付で変更する場合の再計算）
    ''' </summary>
    ''' <param name="PI_FirstRow">　</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_HenkYmd(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Holds the error text built in Catch. Finally shows a box only when this is non-empty, so
        ' a run that ends normally shows nothing.
        Dim WK_Emsg As String = ""

        ' Both flags start False, so only a write that SpdComm reports as a change can start the
        ' cascade. In the recalculation branch bln_ChgNissu comes from the TUKISU write and
        ' bln_ChgGetuDai from the NISSU write; in the clearing branch the pairing is the other way
        ' round. Either flag being True is enough.
        Dim bln_ChgNissu As Boolean = False
        Dim bln_ChgGetuDai As Boolean = False
        ' The NISSU value on the line before recalculation. For the two bulk rent kinds, a
        ' positive value here keeps the line's existing counts as they are.
        Dim KIKAN_NISSU_OLD As Integer
        Dim HINSYU_BNR As genmHinSyuBnr
        Dim DENP_YMD_OLD As String
        Dim WKKIKAN_NISSU As Decimal
        Dim WKKISYU_DAI As Decimal

        Try

            ' Every cell is addressed as PI_FirstRow plus the field's Dan offset, with the field's
            ' Retu as the column, so one logical line can span several grid rows.
            With m_SpdInfo

                '賃料期間_日数
                KIKAN_NISSU_OLD = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)
                '品種区分
                HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)
                '伝票日付（変更前）
                DENP_YMD_OLD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                ' The counts are recomputed only when both the start date box and the line's
                ' stored voucher date are filled. If either one is blank, both counts are set to
                ' zero instead.
                If txtStartYmd.Text.Trim <> "" And DENP_YMD_OLD.Trim <> "" Then

                    ' Example: a Rent_Ikkatu line with NISSU 15 skips recalculation and keeps its
                    ' counts. The same line with NISSU 0, or a line of any other kind, is
                    ' recalculated.
                    If ((HINSYU_BNR <> genmHinSyuBnr.Rent_Ikkatu) AndAlso _
                                (HINSYU_BNR <> genmHinSyuBnr.Rent_HigimeIkkatu)) OrElse _
                                KIKAN_NISSU_OLD <= 0 Then

                        ' Uses the kind, the start date, the stored voucher date and the
                        ' customer's SIME_YMD1. The two outputs, WKKIKAN_NISSU and WKKISYU_DAI,
                        ' are written to the grid next.
                        Com06.Com06_CalcYoteiNissu(HINSYU_BNR, txtStartYmd.Text, DENP_YMD_OLD, WKKIKAN_NISSU, WKKISYU_DAI, 0, MDL_Main.g_Toksk.SIME_YMD1)

                        ' WKKIKAN_NISSU goes to the TUKISU cell and WKKISYU_DAI to the NISSU cell.
                        ' SpdInput_On_Tukisu_Nissu reads them back into variables of the same
                        ' names.
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, WKKIKAN_NISSU, bln_ChgNissu)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, WKKISYU_DAI, bln_ChgGetuDai)

                        '日数・月数があれば、日数月数連動計算処理へ（計算しない場合もある）
                        If bln_ChgNissu Or bln_ChgGetuDai Then
                            ' PI_RefreshTotal is handed on, so any totals refresh happens inside
                            ' SpdInput_On_Tukisu_Nissu. When neither count changes, this handler
                            ' does not refresh the totals at all.
                            SpdInput_On_Tukisu_Nissu(PI_FirstRow, PI_RefreshTotal)
                        End If

                    End If
                Else
                    '開始年月日、伝票日付の何れかが未設定なら、日数・月数をクリアする

                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, 0, bln_ChgNissu)
                    ' Clearing still counts as a change when a cell held a nonzero count. The
                    ' amounts are then recomputed from zero counts.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, 0, bln_ChgGetuDai)

                    If bln_ChgNissu Or bln_ChgGetuDai Then
                        SpdInput_On_Tukisu_Nissu(PI_FirstRow, PI_RefreshTotal)
                    End If
                End If


            End With

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 of a StackTrace built inside the catch is this method, not the place the
            ' exception was thrown. A failure deep inside FK22 or SpdComm is therefore reported as
            ' the exception text, a blank line, "MiteRio.FRM_D06_001", then the name of the
            ' handler method, e.g. "SpdInput_On_Tukisu_Nissu".
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            ' The exception was caught above and is only displayed here, so it never reaches the
            ' caller. A handler that called this one continues after it returns.
            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 行変更発生(月数日数連動)
    ''' </summary>
    ''' <param name="PI_FirstRow">データが変更された行　</param>
    ''' <remarks>賃料 期間、至を元に、数量を再計算</remarks>
    Private Sub SpdInput_On_Tukisu_Nissu(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Several writes in this method report into the same flag in turn: the idle-valid flag,
        ' the cost amount and then the sales amount. Each cascade check follows the write it
        ' belongs to.
        Dim WK_Emsg As String = ""
        Dim bln_ChgKin As Boolean = False


        Dim DENKU_CD As String
        Dim HINSYU_BNR As genmHinSyuBnr

        Dim SURYO As Decimal
        Dim WKKIKAN_NISSU As Decimal
        Dim WKKISYU_DAI As Decimal
        Dim WKTOUKISU As Decimal

        Dim HosyoNissu As Decimal
        Dim GENKA_TANKA As Decimal
        Dim GENKA_KINGAKU As Decimal
        Dim DENP_YMD As String

        Dim WKTANKA As Decimal
        Dim WKKINGAKU As Decimal

        Try

            ' All inputs are read into locals before anything is written. The handlers called
            ' later use these values and do not reread them.
            With m_SpdInfo

                '相手先コード
                DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '品種区分
                HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '数量
                SURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '伝票日付
                DENP_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                '賃料_月数
                WKKIKAN_NISSU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)

                '賃料_日数
                WKKISYU_DAI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)

                '保証日数
                HosyoNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)

                '賃貸原価_単価
                GENKA_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)

                '売上単価
                WKTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)

                ' The idle-valid flag is touched only for Rent_TukigimeHiwariNew lines, and this
                ' happens before any amount is calculated.
                If HINSYU_BNR = genmHinSyuBnr.Rent_TukigimeHiwariNew Then
                    ' Only Rent_TukigimeHiwariNew rows whose HosyoNissu is exactly 30 are
                    ' forced to InValid. All other rows keep their current flag and name.
                    If HosyoNissu = 30 Then
                        '■腰替え不可
                        Dim emENUM_KAHI_GENKA As genmIdleValidKbn = genmIdleValidKbn.InValid
                        ' The flag cell gets the InValid code, and the next write puts the
                        ' matching display text in the name cell, so the code and its name stay in
                        ' step.
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL).Dan, .Fld(fldId.IDLE_VALID_FL).Retu, emENUM_KAHI_GENKA, bln_ChgKin)
                        ' The combo's Items list is indexed by the enum's integer value, so the
                        ' item order in cboEditor_IdleKbn must follow the genmIdleValidKbn
                        ' numbering.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.IDLE_VALID_FL_NM).Dan, .Fld(fldId.IDLE_VALID_FL_NM).Retu, cboEditor_IdleKbn.Items(emENUM_KAHI_GENKA).Text, False)
                    End If
                End If

                ' WKTOUKISU is reset to 0 before Com06_CalcNobeNissu works it out from the start
                ' date and this line's voucher date. Both FK22 calculations below take it together
                ' with the month and day counts.
                WKTOUKISU = 0

                '伝票日付が賃貸起算月数内なら、月数を再計算（今は日数にいれている）
                '日数の妥当性

                Com06.Com06_CalcNobeNissu(txtStartYmd.Text, DENP_YMD, WKTOUKISU)

                '賃貸原価の計算
                Call FK22.FK22_AutoCalc_Genka(DENKU_CD, HINSYU_BNR, SURYO, GENKA_TANKA, WKKIKAN_NISSU, WKKISYU_DAI, WKTOUKISU, HosyoNissu, GENKA_KINGAKU, "エラー表示する")

                'セルに結果をセット
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, GENKA_KINGAKU, bln_ChgKin)

                '金額計算
                If bln_ChgKin Then
                    ' False suppresses the totals refresh inside SpdInput_On_Genka. This method
                    ' refreshes once at the end instead, so a change to both cost and sales
                    ' redraws the totals only once.
                    SpdInput_On_Genka(PI_FirstRow, False)
                End If

                '売上金額の計算
                Call FK22.FK22_AutoCalc_Kin_Jyu(DENKU_CD,
                                                   HINSYU_BNR,
                                                   SURYO,
                                                   WKTANKA,
                                                   WKKIKAN_NISSU,
                                                   WKKISYU_DAI,
                                                   WKTOUKISU,
                                                   HosyoNissu,
                                                   g_Toksk.KNG_HSU_FL,
                                                   WKKINGAKU, "エラー表示する")

                'セルに結果をセット
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, WKKINGAKU, bln_ChgKin)

                '金額計算
                If bln_ChgKin Then
                    ' SpdInput_On_Kin still recalculates the tax cells from the KIN value just
                    ' written. Only its totals refresh is suppressed.
                    SpdInput_On_Kin(PI_FirstRow, False)
                End If

                'セルの状態を設定
                Call SpdSetCellState_OneLine(PI_FirstRow)

                '合計値を再表示する（自動計算がある場合）
                If PI_RefreshTotal Then
                    ' This refresh does not depend on bln_ChgKin. Whenever this handler runs with
                    ' PI_RefreshTotal True, the totals are redrawn, even if neither amount
                    ' changed.
                    RefreshTotal(PI_FirstRow)
                End If

            End With

            ' Exit Sub still passes through Finally, but WK_Emsg is empty at that point, so no box
            ' appears.
            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 is this handler, so any failure inside FK22, Com06 or SpdComm is reported
            ' under the method name SpdInput_On_Tukisu_Nissu.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 行変更発生（賃料原価単価）
    ''' </summary>
    ''' <param name="PI_FirstRow">データが変更された行　</param>
    ''' <remarks>賃料 起算月数、数量をもとに金額を再計算</remarks>
    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Only the rental cost amount is recomputed here. Unlike SpdInput_On_Tukisu_Nissu, this
        ' handler leaves the idle-valid flag, the sales amount and the cell states alone.
        Dim WK_Emsg As String = ""
        Dim bln_ChgKin As Boolean = False

        Dim DENKU_CD As String
        Dim HINSYU_BNR As genmHinSyuBnr
        Dim SURYO As Decimal
        Dim DENP_YMD As String

        Dim WKKIKAN_NISSU As Decimal
        Dim WKKISYU_DAI As Decimal
        Dim WKTOUKISU As Decimal

        Dim HosyoNissu As Decimal
        Dim GENKA_TANKA As Decimal

        Dim WKKINGAKU As Decimal

        Try

            With m_SpdInfo

                '相手先コード
                DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '品種区分
                HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '数量
                SURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '伝票日付
                DENP_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                '賃料_月数
                WKKIKAN_NISSU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)

                '賃料_日数
                WKKISYU_DAI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)

                '保証日数
                HosyoNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)

                '賃貸原価_単価
                GENKA_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)

                ' The cost calculation gets the same day count input that the sales path uses,
                ' taken from the start date and this line's voucher date.
                WKTOUKISU = 0

                '伝票日付が賃貸起算月数内なら、月数を再計算（今は日数にいれている）
                Call Com06.Com06_CalcNobeNissu(txtStartYmd.Text, DENP_YMD, WKTOUKISU)

                '賃貸原価の計算
                Call FK22.FK22_AutoCalc_Genka(DENKU_CD, HINSYU_BNR, SURYO, GENKA_TANKA, WKKIKAN_NISSU, WKKISYU_DAI, WKTOUKISU, HosyoNissu, WKKINGAKU, "エラー表示する")

                'セルに結果をセット
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, WKKINGAKU, bln_ChgKin)

                '金額計算
                If bln_ChgKin Then
                    ' PI_RefreshTotal is passed through, so the totals refresh only when the cost
                    ' cell actually changed. An unchanged cost leaves the totals as they were.
                    SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            ' A normal exit reaches Finally with an empty message, so nothing is displayed.
            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 is this handler, so errors are labelled SpdInput_On_GenTanka whatever call
            ' raised them.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 行変更発生（売上単価）
    ''' </summary>
    ''' <param name="PI_FirstRow">データが変更された行　</param>
    ''' <remarks>賃料 起算月数、数量をもとに金額を再計算</remarks>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Only the sales amount is recomputed, from the sales unit price. The cost cell and the
        ' idle-valid flag are not read or written.
        Dim WK_Emsg As String = ""
        Dim bln_ChgKin As Boolean = False

        Dim DENKU_CD As String
        Dim HINSYU_BNR As genmHinSyuBnr
        Dim SURYO As Decimal
        Dim DENP_YMD As String

        Dim WKKIKAN_NISSU As Decimal
        Dim WKKISYU_DAI As Decimal
        Dim WKTOUKISU As Decimal

        Dim HosyoNissu As Decimal
        Dim TANKA As Decimal

        Dim WKKINGAKU As Decimal

        Try

            With m_SpdInfo

                '相手先コード
                DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '品種区分
                HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '数量
                SURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '伝票日付
                DENP_YMD = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)

                '賃料_月数
                WKKIKAN_NISSU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)

                '賃料_日数
                WKKISYU_DAI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)

                '保証日数
                HosyoNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)

                '売上単価
                TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)

                ' Reset before Com06_CalcNobeNissu works out the day count passed to
                ' FK22_AutoCalc_Kin_Jyu.
                WKTOUKISU = 0

                '伝票日付が賃貸起算月数内なら、月数を再計算（今は日数にいれている）
                Call Com06.Com06_CalcNobeNissu(txtStartYmd.Text, DENP_YMD, WKTOUKISU)

                '売上金額の計算
                Call FK22.FK22_AutoCalc_Kin_Jyu(DENKU_CD, HINSYU_BNR, SURYO,
                                           TANKA, WKKIKAN_NISSU, WKKISYU_DAI, WKTOUKISU, HosyoNissu, g_Toksk.KNG_HSU_FL, WKKINGAKU, "エラー表示する")

                'セルに結果をセット
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, WKKINGAKU, bln_ChgKin)

                '金額計算
                If bln_ChgKin Then
                    ' With PI_RefreshTotal passed on, the tax cells and the totals are redone only
                    ' when KIN changed. An unchanged amount leaves both untouched.
                    SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 names SpdInput_On_Tanka in the message.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    ''' <summary>
    ''' 行変更発生（賃貸金額）
    ''' </summary>
    ''' <param name="PI_FirstRow">　</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Performs no line calculation. Its only effect is the optional totals refresh, so a call
        ' with PI_RefreshTotal False changes nothing.
        Dim WK_Emsg As String = ""

        Try

            '合計値を再表示する（自動計算がある場合）
            If PI_RefreshTotal Then
                ' Called with False from SpdInput_On_Tukisu_Nissu, and with the caller's flag from
                ' SpdInput_On_GenTanka.
                RefreshTotal(PI_FirstRow)
            End If

            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 行変更発生（売上金額）
    ''' </summary>
    ''' <param name="PI_FirstRow">　</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Recomputes the tax cells from the KIN value already in the grid, so callers write KIN
        ' before calling this handler.
        Dim WK_Emsg As String = ""
        Dim KINGAKU As Decimal
        Dim ZEI_KBN As Integer
        Dim SYA_ZEI As Decimal
        Dim HIKAZEI_KIN As Decimal

        Try

            With m_SpdInfo

                '相手先コード
                Dim ZAIKO_FL As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Hin_ZAIKO_YOUHI).Dan, .Fld(fldId.Hin_ZAIKO_YOUHI).Retu)

                '品種区分
                Dim HINSYU_BNR As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '金額
                KINGAKU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)

                '消費税率
                ZEI_KBN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)

                ' The line tax uses the KINGAKU just read from the grid, m_Target.TAX_PROC_FL,
                ' g_Toksk.TAX_HSU_FL and the line's tax rate. SYA_ZEI (taxable amount) and
                ' HIKAZEI_KIN (tax) are written from its results.
                Call FK22.FK22_AutoCalc_LineZei(KINGAKU,
                                                    m_Target.TAX_PROC_FL,
                                                    g_Toksk.TAX_HSU_FL,
                                                    ZEI_KBN,
                                                    SYA_ZEI,
                                                    HIKAZEI_KIN, "エラー表示する")

                '消費税対象額

                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, SYA_ZEI, False)

                '消費税
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, HIKAZEI_KIN, False)

                '合計値を再表示する（自動計算がある場合）
                If PI_RefreshTotal Then
                    ' Both tax writes above pass False and trigger nothing further, so the chain
                    ' ends here with the optional totals refresh. The refresh runs after both tax
                    ' cells are set.
                    RefreshTotal(PI_FirstRow)
                End If

            End With

            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 names SpdInput_On_Kin in the message.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 基本売上原価変更
    ''' </summary>
    ''' <param name="PI_FirstRow">　</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonGenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Recomputes the basic cost amount from the quantity and the basic cost unit price, then
        ' hands off only if that cell changed.
        Dim WK_Emsg As String = ""
        Dim bln_ChgKin As Boolean = False

        Try

            With m_SpdInfo

                '賃料_相手先コード
                Dim DENKU_CD As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)


                '賃料_品種区分
                Dim HINSYU_BNR As genmHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '金額_数量
                Dim SURYO As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '売上原価_基本売上原価単価
                Dim KIH_GENKA_TANKA As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)

                '基本売上原価_基本売上金額
                Dim KIHON_GENKA_KIN As Decimal
                ' The fifth argument here is the fixed genmKngHsuFl.KngHsuFlNoFl.
                ' SpdInput_On_KihonTanka passes the customer's g_Toksk.KNG_HSU_FL to the same
                ' function instead.
                Call FK22.FK22_AutoCalc_KihonKin(DENKU_CD, HINSYU_BNR,
                                         SURYO, KIH_GENKA_TANKA, genmKngHsuFl.KngHsuFlNoFl, KIHON_GENKA_KIN, "エラー表示する")

                'セルに結果をセット
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, KIHON_GENKA_KIN, bln_ChgKin)

                '金額計算
                If bln_ChgKin Then
                    ' Only a changed KIHON_GENKA cell continues to SpdInput_On_KihonGenka, with
                    ' PI_RefreshTotal passed through. Otherwise the handler stops with no totals
                    ' refresh.
                    SpdInput_On_KihonGenka(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 行変更発生（基本単価）
    ''' </summary>
    ''' <param name="PI_FirstRow">データが変更された行　</param>
    ''' <remarks>賃料 起算月数、数量をもとに金額を再計算</remarks>
    Private Sub SpdInput_On_KihonTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Recomputes the basic sales amount from the quantity and the basic unit price. Unlike the
        ' rental handlers, it uses no dates or day counts.
        Dim WK_Emsg As String = ""
        Dim bln_ChgKin As Boolean = False

        Dim DENKU_CD As String
        Dim HINSYU_BNR As genmHinSyuBnr
        Dim SURYO As Decimal
        Dim KIH_TANKA As Decimal
        Dim KIHON_KIN As Decimal

        Try

            With m_SpdInfo

                '相手先コード
                DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '品種区分
                HINSYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                '数量
                SURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)

                '売上原価_基本売上単価
                KIH_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)

                '基本売上金額の計算
                Call FK22.FK22_AutoCalc_KihonKin(DENKU_CD, HINSYU_BNR,
                                         SURYO, KIH_TANKA, g_Toksk.KNG_HSU_FL, KIHON_KIN, "エラー表示する")


                'セルに結果をセット
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, KIHON_KIN, bln_ChgKin)

                '金額計算
                If bln_ChgKin Then
                    ' Only a changed KIHON_KIN cell continues to SpdInput_On_KihonKin, and
                    ' PI_RefreshTotal goes along unchanged.
                    SpdInput_On_KihonKin(PI_FirstRow, PI_RefreshTotal)
                End If

            End With

            Exit Sub

        Catch ex As Exception

            Dim stTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 names SpdInput_On_KihonTanka in the message.
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)

            WK_Emsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                        stFrame.GetMethod.ReflectedType.ToString + ControlChars.CrLf +
                        stFrame.GetMethod.Name

        Finally

            If WK_Emsg <> "" Then
                MessageBox.Show(WK_Emsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

End Class
